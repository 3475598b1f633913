' Holds two fixed name strings as constants, using the same member names as SnhSiwakeImportKbn.
Namespace Consts.Db
Public Class SnhSiwakeImportFileName

    Public Const IPPAN As String = "YBNBANIPNALL"
    Public Const TAKUHAI As String = "YBNBANTAKALL"

End Class
End Namespace

' Defines three two-character status codes, "01" to "03", as named constants.
Namespace Consts.Db
Public Class UbSyukaKbn

    Public Const MISYUKA As String = "01"
    Public Const KAKUTEI As String = "02"
    Public Const SYUKA_ZUMI As String = "03"

End Class
End Namespace

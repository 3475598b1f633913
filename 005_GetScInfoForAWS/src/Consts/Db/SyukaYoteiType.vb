' Defines four type codes, "0" to "3", as named constants with no lookup logic.
Namespace Consts.Db
Public Class SyukaYoteiType

    Public Const FILE As String = "0"
    Public Const B2_ONLINE As String = "1"
    Public Const ZENGIN As String = "2"
    Public Const ASP As String = "3"

End Class
End Namespace

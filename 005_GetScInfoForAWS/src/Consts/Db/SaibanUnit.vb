' Defines three codes, "0" to "2", as named constants with no lookup logic.
Namespace Consts.Db
Public Class SaibanUnit

    Public Const OKURIJO_SYUBETU As String = "0"
    Public Const SKS_CODE As String = "1"
    Public Const SKS_CODE_EDA As String = "2"

End Class
End Namespace

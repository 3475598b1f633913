' Defines one string code, "9999", under the name timeSitei_Huka.
Namespace Consts.Status
Public Class ServicelevelError
    Public Const timeSitei_Huka As String = "9999"
End Class
End Namespace

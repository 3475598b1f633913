' Defines one string code constant and nothing else.
Namespace Consts.Db
Public Class ItemCode
    '発注元区分
    Public Const SITEI_NASI As String = "0"

End Class
End Namespace

' Defines one constant, the literal marker text "<BR>".
Namespace Consts.Status
Public Class ImportInfo
    Public Const WORK_NEW_LINE_MARK As String = "<BR>"
End Class
End Namespace

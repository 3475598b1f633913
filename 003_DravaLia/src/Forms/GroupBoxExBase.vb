Namespace Forms
    <ToolboxBitmap(GetType(GroupBox))>
    Public Class GroupBoxExBase
        Inherits GroupBox
    End Class
End Namespace

' Group box using the standard GroupBox toolbox icon; constructor only forwards.
Namespace Forms
<ToolboxBitmap(GetType(GroupBox))> _
Public Class GroupBoxEx
    Inherits DravaLia.Forms.GroupBoxExBase

    Public Sub New()
        MyBase.New()
    End Sub

End Class
End Namespace

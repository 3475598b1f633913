' Group box taking its behaviour from GroupBoxExBase, with the standard GroupBox toolbox icon.
Namespace Forms
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.GroupBox))>
    Public Class GroupBoxEx
        Inherits DravaLia.Forms.GroupBoxExBase
    End Class
End Namespace

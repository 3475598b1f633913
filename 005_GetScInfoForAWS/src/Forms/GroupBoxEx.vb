' Group box type over GroupBoxExBase, using the standard GroupBox toolbox icon.
Imports DravaLia.Forms

Namespace Forms
<ToolboxBitmap(GetType(System.Windows.Forms.GroupBox))>
Public Class GroupBoxEx
    Inherits GroupBoxExBase
End Class
End Namespace

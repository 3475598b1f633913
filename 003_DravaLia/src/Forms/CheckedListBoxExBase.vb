Namespace Forms
    <ToolboxBitmap(GetType(CheckedListBox))>
    Public Class CheckedListBoxExBase
        Inherits CheckedListBox
    End Class
End Namespace

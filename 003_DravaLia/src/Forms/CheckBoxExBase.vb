Namespace Forms
    ''' <summary>BindingSourceExBaseでCheckedをバインドするCheckBox。</summary>
    <ToolboxBitmap(GetType(CheckBox))>
    Public Class CheckBoxExBase
        Inherits CheckBox
    End Class
End Namespace

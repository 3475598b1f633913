Namespace Forms
    ''' <summary>BindingSourceExBaseでTextをバインドするDateTimePicker。</summary>
    <ToolboxBitmap(GetType(DateTimePicker))>
    Public Class DateTimePickerExBase
        Inherits DateTimePicker
    End Class
End Namespace

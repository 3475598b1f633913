' Date picker using the standard DateTimePicker toolbox icon; constructor only forwards.
Namespace Forms
<ToolboxBitmap(GetType(DateTimePicker))> _
Public Class DateTimePickerEx
    Inherits DravaLia.Forms.DateTimePickerExBase

    Public Sub New()
        MyBase.New()
    End Sub

End Class
End Namespace

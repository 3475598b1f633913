' Subclass of DateTimePickerExBase that only calls the base constructor and takes DateTimePicker's
' toolbox icon.
Namespace Forms
    <Drawing.ToolboxBitmap(GetType(DateTimePicker))>
    Public Class DateTimePickerEx
        Inherits DravaLia.Forms.DateTimePickerExBase

        Public Sub New()
            MyBase.New()
        End Sub
    End Class
End Namespace

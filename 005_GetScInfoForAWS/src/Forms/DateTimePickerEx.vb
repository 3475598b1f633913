' Date picker type over DateTimePickerExBase that reuses the standard DateTimePicker toolbox icon.
Imports DravaLia.Forms

Namespace Forms
<ToolboxBitmap(GetType(System.Windows.Forms.DateTimePicker))>
Public Class DateTimePickerEx
    Inherits DateTimePickerExBase
End Class
End Namespace

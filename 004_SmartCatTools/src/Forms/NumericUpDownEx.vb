' Numeric up-down control that only forwards its constructor to the base.
Namespace Forms
Public Class NumericUpDownEx
    Inherits DravaLia.Forms.NumericUpDownExBase

    Public Sub New()
        MyBase.New()
    End Sub
End Class
End Namespace

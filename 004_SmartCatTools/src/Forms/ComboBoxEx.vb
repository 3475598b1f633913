' Combo box that only forwards its constructor to the base class.
Namespace Forms
Public Class ComboBoxEx
    Inherits DravaLia.Forms.ComboBoxExBase

    Public Sub New()
        MyBase.New()
    End Sub
End Class
End Namespace

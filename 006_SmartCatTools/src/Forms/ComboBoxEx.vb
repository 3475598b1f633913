' Empty subclass of ComboBoxExBase; all its behavior comes from the base class.
Namespace Forms
    Public Class ComboBoxEx
        Inherits DravaLia.Forms.ComboBoxExBase


    End Class
End Namespace

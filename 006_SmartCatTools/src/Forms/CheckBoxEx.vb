' Empty subclass of CheckBoxExBase; all its behavior comes from the base class.
Namespace Forms
    Public Class CheckBoxEx
        Inherits DravaLia.Forms.CheckBoxExBase


    End Class
End Namespace

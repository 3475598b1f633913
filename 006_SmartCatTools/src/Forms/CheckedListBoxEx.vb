' Empty subclass of CheckedListBoxExBase; all its behavior comes from the base class.
Namespace Forms
    Public Class CheckedListBoxEx
        Inherits DravaLia.Forms.CheckedListBoxExBase

    End Class
End Namespace

' Checked list box that only forwards its constructor to the base.
Namespace Forms
Public Class CheckedListBoxEx
    Inherits DravaLia.Forms.CheckedListBoxExBase

    Public Sub New()
        MyBase.New()
    End Sub
End Class
End Namespace

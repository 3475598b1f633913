' List box that only forwards its constructor to the base class.
Namespace Forms
Public Class ListBoxEx
    Inherits DravaLia.Forms.ListBoxExBase

    Public Sub New()
        MyBase.New()
    End Sub
End Class
End Namespace

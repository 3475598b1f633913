' Picture box that only forwards its constructor to the base class.
Namespace Forms
Public Class PictureBoxEx
    Inherits DravaLia.Forms.PictureBoxExBase

    Public Sub New()
        MyBase.New()
    End Sub
End Class
End Namespace

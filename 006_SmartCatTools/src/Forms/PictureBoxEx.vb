' Picture box whose behaviour comes entirely from PictureBoxExBase, adding no members.
Namespace Forms
    Public Class PictureBoxEx
        Inherits DravaLia.Forms.PictureBoxExBase

    End Class
End Namespace

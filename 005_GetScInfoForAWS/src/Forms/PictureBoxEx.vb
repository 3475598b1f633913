' Empty subclass of PictureBoxExBase that gives the project its own picture box type.
Imports DravaLia.Forms

Namespace Forms

    Public Class PictureBoxEx
        Inherits PictureBoxExBase

    End Class

End Namespace

' A picture box that only inherits its base class.
Option Strict On
Option Explicit On

Namespace Forms
    Public Class PictureBoxEx
        Inherits DravaLia.Forms.PictureBoxExBase
    End Class
End Namespace

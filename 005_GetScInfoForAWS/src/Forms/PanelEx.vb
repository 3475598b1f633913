' Empty subclass of PanelExBase that gives the project its own panel type.
Imports DravaLia.Forms

Namespace Forms
    Public Class PanelEx
        Inherits PanelExBase

    End Class
End Namespace

' Panel whose behaviour comes entirely from PanelExBase; it adds no members.
Namespace Forms
    Public Class PanelEx
        Inherits DravaLia.Forms.PanelExBase

    End Class
End Namespace

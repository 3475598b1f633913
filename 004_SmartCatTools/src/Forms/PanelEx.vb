' Panel that only forwards its constructor to the base class.
Namespace Forms
Public Class PanelEx
    Inherits DravaLia.Forms.PanelExBase

    Public Sub New()
        MyBase.New()
    End Sub
End Class
End Namespace

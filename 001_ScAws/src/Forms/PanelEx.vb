' A panel that only inherits its base class.
Option Strict On
Option Explicit On

Namespace Forms
    Public Class PanelEx
        Inherits DravaLia.Forms.PanelExBase
    End Class
End Namespace

' A list box that only inherits its base class.
Option Strict On
Option Explicit On

Namespace Forms
    Public Class ListBoxEx
        Inherits DravaLia.Forms.ListBoxExBase
    End Class
End Namespace

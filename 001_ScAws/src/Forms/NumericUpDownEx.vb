' A numeric up-down that only inherits its base class.
Option Strict On
Option Explicit On

Namespace Forms
    Public Class NumericUpDownEx
        Inherits DravaLia.Forms.NumericUpDownExBase
    End Class
End Namespace

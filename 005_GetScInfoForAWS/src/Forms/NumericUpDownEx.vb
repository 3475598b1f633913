' Project-level numeric up-down type inheriting NumericUpDownExBase with no additions.
Imports DravaLia.Forms

Namespace Forms
Public Class NumericUpDownEx
    Inherits NumericUpDownExBase
End Class
End Namespace

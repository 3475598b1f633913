' Project-level combo box type inheriting ComboBoxExBase with no added members.
Imports DravaLia.Forms

Namespace Forms
Public Class ComboBoxEx
    Inherits ComboBoxExBase
End Class
End Namespace

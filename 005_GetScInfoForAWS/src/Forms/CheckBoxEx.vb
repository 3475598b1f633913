' Project-level check box type inheriting CheckBoxExBase with no added members.
Imports DravaLia.Forms

Namespace Forms
Public Class CheckBoxEx
    Inherits CheckBoxExBase
End Class
End Namespace

' Project-level checked list box type inheriting CheckedListBoxExBase with no additions.
Imports DravaLia.Forms

Namespace Forms
Public Class CheckedListBoxEx
    Inherits CheckedListBoxExBase
End Class
End Namespace

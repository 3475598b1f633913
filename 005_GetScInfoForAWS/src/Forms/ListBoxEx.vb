' Project-level list box type inheriting ListBoxExBase with no added members.
Imports DravaLia.Forms

Namespace Forms
Public Class ListBoxEx
    Inherits ListBoxExBase

End Class
End Namespace

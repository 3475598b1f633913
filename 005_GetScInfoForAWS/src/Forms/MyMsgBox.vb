' Message box type inheriting MessageBoxExBase with no added members.
Imports DravaLia.Forms

Namespace Forms
Public Class MyMsgBox
    Inherits MessageBoxExBase
End Class
End Namespace

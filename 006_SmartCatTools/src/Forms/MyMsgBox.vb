' Message box whose behaviour comes entirely from MessageBoxExBase; it adds no members.
Namespace Forms
    Public Class MyMsgBox
        Inherits DravaLia.Forms.MessageBoxExBase

    End Class
End Namespace

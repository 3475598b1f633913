' Message box class over the base that shows error dialogs; adds nothing.
Namespace Forms
Public Class MyMsgBox
    Inherits DravaLia.Forms.MessageBoxExBase

    Public Sub New()
        MyBase.New()
    End Sub
End Class
End Namespace

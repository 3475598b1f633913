' List box whose behaviour comes entirely from ListBoxExBase; it adds no members.
Namespace Forms
    Public Class ListBoxEx
        Inherits DravaLia.Forms.ListBoxExBase
    End Class
End Namespace

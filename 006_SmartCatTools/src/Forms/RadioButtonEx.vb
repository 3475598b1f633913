' Radio button whose behaviour comes entirely from RadioButtonExBase, adding no members.
Namespace Forms
    Public Class RadioButtonEx
        Inherits DravaLia.Forms.RadioButtonExBase

    End Class
End Namespace

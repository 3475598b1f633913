' Print manager whose behaviour comes entirely from PrintManager; it adds no members.
Namespace Forms
    Public Class PrintManagerEx
        Inherits DravaLia.Forms.PrintManager

    End Class
End Namespace

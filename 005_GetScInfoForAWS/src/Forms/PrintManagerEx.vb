' Empty subclass of PrintManager that gives the project its own print manager type.
Imports DravaLia.Forms

Namespace Forms
    Public Class PrintManagerEx
        Inherits PrintManager

    End Class
End Namespace

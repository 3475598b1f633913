' Print manager that only forwards its constructor to the base class.
Namespace Forms
Public Class PrintManagerEx
    Inherits DravaLia.Forms.PrintManager

    Public Sub New()
        MyBase.New()
    End Sub
End Class
End Namespace

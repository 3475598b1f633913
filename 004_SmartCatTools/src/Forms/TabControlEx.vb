' Tab control built directly on TabControl; FormEx's Load styling still reaches it.
Namespace Forms
Public Class TabControlEx
    Inherits System.Windows.Forms.TabControl

    Public Sub New()
        MyBase.New()
    End Sub

End Class
End Namespace

' Radio button that only forwards its constructor to the base class.
Namespace Forms
Public Class RadioButtonEx
    Inherits DravaLia.Forms.RadioButtonExBase

    Public Sub New()
        MyBase.New()
    End Sub
End Class
End Namespace

' Check box that only forwards its constructor to the base class.
Namespace Forms
Public Class CheckBoxEx
    Inherits DravaLia.Forms.CheckBoxExBase

    Public Sub New()
        MyBase.New()
    End Sub
End Class
End Namespace

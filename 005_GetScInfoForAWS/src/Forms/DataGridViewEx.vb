' Grid type whose read-only cell style gets a Gainsboro background at construction.
Imports DravaLia.Forms

Namespace Forms
Public Class DataGridViewEx
    Inherits DataGridViewExBase

    Public Sub New()
        MyBase.New()
        Me.MyDefaultCellStyleReadOnly.BackColor = Color.Gainsboro
    End Sub
End Class
End Namespace

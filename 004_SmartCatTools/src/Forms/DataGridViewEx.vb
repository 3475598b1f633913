' Grid that gives read-only cells a Gainsboro background from construction.
Namespace Forms
Public Class DataGridViewEx
    Inherits DravaLia.Forms.DataGridViewExBase

    Public Sub New()
        'コンストラクタ
        MyBase.New()
        MyDefaultCellStyleReadOnly.BackColor = Color.Gainsboro
    End Sub

End Class
End Namespace

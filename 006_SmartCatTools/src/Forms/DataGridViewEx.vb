' Grid subclass whose constructor gives read-only cells a Gainsboro background through the base's
' read-only cell style.
Imports DravaLia.Forms

Namespace Forms
    Public Class DataGridViewEx
        Inherits DataGridViewExBase

        Public Sub New()

            Me.MyDefaultCellStyleReadOnly.BackColor = Drawing.Color.Gainsboro

        End Sub

    End Class
End Namespace

Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' ユーザーによる行選択イベントの引数
    ''' </summary>
    Public Class UserRowSelectEventArgs
        Inherits EventArgs

        Private _row As DataGridViewRow

        Public Sub New(row As DataGridViewRow)
            MyBase.New()
            _row = row
        End Sub

        Public ReadOnly Property Row As DataGridViewRow
            Get
                Return _row
            End Get
        End Property
    End Class
End Namespace

Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' ユーザーによる行削除前イベントの引数（Cancel=True で削除を中止）
    ''' </summary>
    Public Class UserPreDeletingRowEventArgs
        Inherits EventArgs

        Private _row As DataGridViewRow
        Private _cancel As Boolean

        Public Sub New(row As DataGridViewRow)
            MyBase.New()
            _row = row
        End Sub

        Public ReadOnly Property Row As DataGridViewRow
            Get
                Return _row
            End Get
        End Property
        Public Property Cancel As Boolean
            Get
                Return _cancel
            End Get
            Set(value As Boolean)
                _cancel = value
            End Set
        End Property
    End Class
End Namespace

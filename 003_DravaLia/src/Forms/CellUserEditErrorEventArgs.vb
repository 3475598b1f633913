Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' ユーザー編集でセルがエラーになった時のイベント引数
    ''' </summary>
    Public Class CellUserEditErrorEventArgs
        Inherits EventArgs

        Private _cell As DataGridViewCell
        Private _isDoCheckAction As Boolean

        Public Sub New(cell As DataGridViewCell, isDoCheckAction As Boolean)
            MyBase.New()
            _cell = cell
            _isDoCheckAction = isDoCheckAction
        End Sub

        Public ReadOnly Property Cell As DataGridViewCell
            Get
                Return _cell
            End Get
        End Property
        Public ReadOnly Property IsDoCheckAction As Boolean
            Get
                Return _isDoCheckAction
            End Get
        End Property
    End Class
End Namespace

Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' グリッド行のエラーチェックイベントの引数（ErrorMessage に追加した内容が行エラーになります）
    ''' </summary>
    Public Class RowErrorCheckedEventArgs
        Inherits EventArgs

        Private _row As DataGridViewRow
        Private _grid As DataGridViewExBase

        Public Sub New(row As DataGridViewRow, grid As DataGridViewExBase)
            MyBase.New()
            _row = row
            _grid = grid
        End Sub

        Public ReadOnly Property Row As DataGridViewRow
            Get
                Return _row
            End Get
        End Property
        Public ReadOnly Property Grid As DataGridViewExBase
            Get
                Return _grid
            End Get
        End Property

        Private _errorMessage As New List(Of String)

        ''' <summary>エラーメッセージ（Nothing になりません）</summary>
        Public ReadOnly Property ErrorMessage As List(Of String)
            Get
                Return _errorMessage
            End Get
        End Property

        ''' <summary>エラーメッセージの追加</summary>
        Public Sub AddError(msg As String)
            _errorMessage.Add(msg)
        End Sub
    End Class
End Namespace

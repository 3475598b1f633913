Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' グリッド行のエラーチェック前イベントの引数
    ''' </summary>
    Public Class RowErrorCheckingEventArgs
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
    End Class
End Namespace

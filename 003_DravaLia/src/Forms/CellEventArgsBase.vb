Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' グリッドのセルに関するイベント引数の基底クラス
    ''' </summary>
    Public Class CellEventArgsBase
        Inherits EventArgs

        Private _cell As DataGridViewCell
        Private _grid As DataGridViewExBase

        Public Sub New(cell As DataGridViewCell, grid As DataGridViewExBase)
            MyBase.New()
            _cell = cell
            _grid = grid
        End Sub

        Public ReadOnly Property Cell As DataGridViewCell
            Get
                Return _cell
            End Get
        End Property
        Public ReadOnly Property Grid As DataGridViewExBase
            Get
                Return _grid
            End Get
        End Property
    End Class
End Namespace

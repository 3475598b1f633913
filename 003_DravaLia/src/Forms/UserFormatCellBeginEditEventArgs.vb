Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' セル編集開始時のユーザー書式イベントの引数。CellValue がセルに戻されます。
    ''' </summary>
    Public Class UserFormatCellBeginEditEventArgs
        Inherits EventArgs

        Private _cell As DataGridViewCell
        Private _cellValue As String

        Public Sub New(cell As DataGridViewCell, value As String)
            MyBase.New()
            _cell = cell
            _cellValue = value
        End Sub

        Public ReadOnly Property Cell As DataGridViewCell
            Get
                Return _cell
            End Get
        End Property
        Public Property CellValue As String
            Get
                Return _cellValue
            End Get
            Set(value As String)
                _cellValue = value
            End Set
        End Property
    End Class
End Namespace

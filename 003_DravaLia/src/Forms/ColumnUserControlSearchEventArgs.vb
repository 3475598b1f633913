Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' グリッド列のユーザー検索イベントの引数
    ''' </summary>
    Public Class ColumnUserControlSearchEventArgs
        Inherits EventArgs

        Private _column As System.Windows.Forms.DataGridViewColumn

        Public Sub New(column As System.Windows.Forms.DataGridViewColumn)
            MyBase.New()
            _column = column
        End Sub

        Public ReadOnly Property Column As System.Windows.Forms.DataGridViewColumn
            Get
                Return _column
            End Get
        End Property
    End Class
End Namespace

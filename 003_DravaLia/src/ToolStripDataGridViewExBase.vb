''' <summary>
''' ツールストリップ付きデータグリッド。
''' </summary>
Public Class ToolStripDataGridViewExBase
    Inherits UserControl

    Private ReadOnly _myToolStrip As New ToolStrip
    Private ReadOnly _myDataGridView As New Forms.DataGridViewExBase

    Public Sub New()
        _myDataGridView.Dock = DockStyle.Fill
        _myToolStrip.Dock = DockStyle.Top
        Me.Controls.Add(_myDataGridView)
        Me.Controls.Add(_myToolStrip)
    End Sub

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Public ReadOnly Property MyToolStrip As ToolStrip
        Get
            Return _myToolStrip
        End Get
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Public ReadOnly Property MyDataGridView As Forms.DataGridViewExBase
        Get
            Return _myDataGridView
        End Get
    End Property
End Class

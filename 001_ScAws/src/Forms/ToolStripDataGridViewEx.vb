Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' ツールストリップ付きデータグリッド
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ToolStripDataGridViewEx
        Inherits DravaLia.ToolStripDataGridViewExBase

    End Class
End Namespace

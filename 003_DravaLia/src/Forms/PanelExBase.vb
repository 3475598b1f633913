Namespace Forms
    ''' <summary>
    ''' 枠線の描画方法を選べるPanel。
    ''' </summary>
    <ToolboxBitmap(GetType(Panel))>
    Public Class PanelExBase
        Inherits Panel

        ''' <summary>None: 枠なし、Single: 標準の単線枠、Line: 細線で枠を描画</summary>
        Public Enum BorderStyleList
            None
            [Single]
            Line
        End Enum

        Private _borderStyleEx As BorderStyleList = BorderStyleList.None

        <System.ComponentModel.DefaultValue(GetType(BorderStyleList), "None"), System.ComponentModel.Category("Extend - 表示")>
        Public Property BorderStyleEx As BorderStyleList
            Get
                Return _borderStyleEx
            End Get
            Set(value As BorderStyleList)
                _borderStyleEx = value
                MyBase.BorderStyle = If(value = BorderStyleList.Single, BorderStyle.FixedSingle, BorderStyle.None)
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _borderStyleEx = BorderStyleList.Line Then
                Using p As New Pen(SystemColors.ControlDark)
                    e.Graphics.DrawRectangle(p, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
                End Using
            End If
        End Sub
    End Class
End Namespace

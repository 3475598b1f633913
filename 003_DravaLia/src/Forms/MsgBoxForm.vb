Namespace Forms
    ''' <summary>
    ''' ボタンを最大5個まで持つメッセージ画面。押されたボタンをClickButtonに返します。
    ''' </summary>
    Public Class MsgBoxForm
        Inherits Form

        Public Enum ClickButtonList
            Button1
            Button2
            Button3
            Button4
            Button5
        End Enum

        Private ReadOnly _buttons As New List(Of Button)

        Public Sub New()
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.StartPosition = FormStartPosition.CenterParent
            Me.ClientSize = New Size(420, 50)
        End Sub

        Public Property ClickButton As ClickButtonList = ClickButtonList.Button1

        ''' <summary>ボタンを左から順に作成します。既定のボタンはMsbDefaultButtonの値(0始まり)の位置です。</summary>
        Public Sub InitButtons(labels As List(Of String), defaultButton As EnumType.MsbDefaultButton)
            For Each b In _buttons
                Me.Controls.Remove(b)
            Next
            _buttons.Clear()
            Dim x As Integer = Me.ClientSize.Width - 12 - labels.Count * 81
            For i As Integer = 0 To Math.Min(labels.Count, 5) - 1
                Dim btn As New Button With {.Text = labels(i), .Tag = CType(i, ClickButtonList)}
                btn.SetBounds(x + i * 81, 12, 75, 26)
                AddHandler btn.Click, AddressOf Button_Click
                _buttons.Add(btn)
                Me.Controls.Add(btn)
            Next
            Dim d As Integer = Convert.ToInt32(defaultButton)
            If d >= 0 AndAlso d < _buttons.Count Then
                Me.AcceptButton = _buttons(d)
                Me.ActiveControl = _buttons(d)
            End If
        End Sub

        Private Sub Button_Click(sender As Object, e As EventArgs)
            ClickButton = DirectCast(DirectCast(sender, Button).Tag, ClickButtonList)
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End Sub
    End Class
End Namespace

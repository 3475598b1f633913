Namespace Forms
    ''' <summary>
    ''' 処理中に表示する待ち画面。メッセージ、進捗バー、キャンセルボタンを持ちます。
    ''' </summary>
    Public Class WaitWindow
        Inherits Form

        Private ReadOnly _lblMessage As New Label
        Private ReadOnly _pgBar As New ProgressBar
        Private WithEvents _btnCancel As New Button

        Public Sub New()
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.ControlBox = False
            Me.ShowInTaskbar = False
            Me.StartPosition = FormStartPosition.CenterParent
            Me.ClientSize = New Size(360, 110)
            Me.Text = "処理中"
            _lblMessage.SetBounds(12, 10, 336, 36)
            _pgBar.SetBounds(12, 50, 336, 18)
            _btnCancel.SetBounds(273, 76, 75, 26)
            _btnCancel.Text = "キャンセル"
            Me.Controls.AddRange(New Control() {_lblMessage, _pgBar, _btnCancel})
        End Sub

        ''' <summary>キャンセルボタンが押された場合True</summary>
        Public Property JobCancel As Boolean = False

        Public Property Message As String
            Get
                Return _lblMessage.Text
            End Get
            Set(value As String)
                _lblMessage.Text = value
            End Set
        End Property

        Public ReadOnly Property MyProgressBar As ProgressBar
            Get
                Return _pgBar
            End Get
        End Property

        Private Sub _btnCancel_Click(sender As Object, e As EventArgs) Handles _btnCancel.Click
            JobCancel = True
        End Sub
    End Class
End Namespace

Imports DravaLia.Data
Imports DravaLia.Forms
Imports DravaLia.Utility

''' <summary>
''' Dialog that asks for a password built from the current date and records whether it was entered
''' correctly. OK checks the textbox input, compares it with makePassword, and on a match sets the
''' flag and closes the form. Callers read IsCheckOk after the form closes; Cancel or closing the
''' window leaves it False.
''' </summary>
Public Class Bond901

    ''' <summary>パスワードチェック処理が完了したか</summary>
    Private _IsCheckOk As Boolean = False
    Private _altCnt As Decimal = 0

#Region "プロパティ"
    ''' <summary>OKボタンを押下して、パスワードチェック処理が完了したか取得します</summary>
    ''' <returns>OKボタンを押下して、パスワードチェック処理が完了したか</returns>
    Public ReadOnly Property IsCheckOk As Boolean
        Get
            Return _IsCheckOk
        End Get
    End Property
#End Region

    ''' <summary>OKボタンクリック時の処理を行います</summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント引数</param>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        '入力されたパスワードが正解なら処理継続
        If Not Me.txtPassword.ErrorCheck() Then Exit Sub

        If makePassword() = txtPassword.Text Then
            _IsCheckOk = True
            Me.Close()
        Else
            MessageBoxExBase.ShowError("パスワードが間違っています。" & vbCrLf & "正しいパスワードを入力して下さい。")
            ' The form stays open and IsCheckOk stays False, so the user can try again.
            Me.txtPassword.Focus()
        End If

    End Sub

    ''' <summary>キャンセルボタンクリック時の処理を行います</summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント引数</param>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>キーダウン時の処理を行います</summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント引数</param>
    Private Sub Bond901_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

    End Sub

    ''' <summary>フォームロード時の処理を行います</summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント引数</param>
    Private Sub Bond901_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>パスワードを作成します</summary>
    ''' <returns></returns>
    Private Function makePassword() As String

        Dim sDay As String = String.Empty
        ' Without a database object the local clock supplies the date as yyyyMMdd; otherwise it
        ' comes from GetSysDate.
        If MyDatabase Is Nothing Then
            sDay = Now.ToString("yyyyMMdd")
        Else
            sDay = MyDatabase.GetSysDate(False)
        End If
        Dim charStr As Char() = sDay.ToCharArray()
        ' Weekday gives 1 for Sunday through 7 for Saturday, and that digit starts the password.
        Dim Pass As String = Weekday(SharedDate.ConvertDate(sDay))

        ' Appends the date characters last to first, so an eight-character date gives a
        ' nine-character password: the weekday digit, then the date reversed.
        For i = charStr.Count - 1 To 0 Step -1
            Pass += charStr(i)
        Next

        Return Pass

    End Function

End Class

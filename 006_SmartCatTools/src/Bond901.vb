Option Strict Off
Option Explicit On

Imports Norroto
Imports DravaLia
Imports DravaLia.Extensions
Imports DravaLia.Utility

Public Class Bond901

    ''' <summary>
    ''' Becomes True only when the entered password matches and the form then closes; Cancel or
    ''' closing any other way leaves it False, so callers read IsCheckOk after the form closes to
    ''' learn the outcome.
    ''' </summary>
    Private _IsCheckOk As Boolean = False
    Private _altCnt As Decimal = 0

#Region " Properties "

    Public ReadOnly Property IsCheckOk As Boolean
        Get
            Return Me._IsCheckOk
        End Get
    End Property

#End Region

#Region " イベントメソッド "

    ''' <summary>
    ''' 画面をロードする
    ''' </summary>
    Private Sub Bond901_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub Bond901_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    End Sub

    ''' <summary>
    ''' OKボタンをクリックする
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' If the text box's own ErrorCheck fails, nothing else happens and the form stays open.
        If Me.txtPassword.ErrorCheck() Then
            ' The expected password is rebuilt on every click, so it follows the current system
            ' date.
            If Me.makePassword() = Me.txtPassword.Text Then
                Me._IsCheckOk = True
                Me.Close()
            Else
                ' On a mismatch the form stays open and focus returns to the password box so the
                ' user can retry.
                DravaLia.Forms.MessageBoxExBase.ShowError("パスワードが間違っています。" _
                                                & vbCrLf _
                                                & "正しいパスワードを入力して下さい。")
                Me.txtPassword.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' キャンセルボタンをクリックする
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

#End Region

#Region " プライベートメソッド "

    Private Function makePassword() As String
        Dim sysdate = String.Empty
        ' When a database is available, its system date is used instead of the local clock.
        If SharedInfo.MyDatabase Is Nothing Then
            sysdate = Now.ToString("yyyyMMdd")
        Else
            sysdate = SharedInfo.MyDatabase.GetSysDate(False)
        End If

        Dim chr() As Char = sysdate.ToCharArray()
        ' Weekday with Sunday as the first day gives 1 to 7, so the result starts with one digit,
        ' e.g. 2 for a Monday.
        Dim result As String = CStr(Weekday(SharedDate.ConvertDate(sysdate), FirstDayOfWeek.Sunday))
        ' Appends the date characters from last to first, so the password is the weekday digit
        ' followed by the date string reversed.
        For i As Integer = chr.Count - 1 To 0 Step -1
            result = result & chr(i)
        Next

        Return result
    End Function

#End Region

End Class

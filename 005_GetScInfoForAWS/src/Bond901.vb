Option Compare Text
Imports DravaLia.Forms
Imports DravaLia.Utility
Public Class Bond901
    ''' <summary>
    ''' Becomes True only after a matching password is entered, so a caller can read IsCheckOk after
    ''' the dialog closes to tell success from cancel or close.
    ''' </summary>
    Private _IsCheckOk As Boolean = False
    Public ReadOnly Property IsCheckOk() As Boolean
        Get
            Return _IsCheckOk
        End Get
    End Property
    Private _altCnt As Decimal = 0

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If txtPassword.ErrorCheck() Then
            ' Under Option Compare Text this string equality is text-based rather than binary.
            If makePassword() = txtPassword.Text Then
                _IsCheckOk = True
                Me.Close()
            Else
                MessageBoxExBase.ShowError("パスワードが間違っています。" & vbCrLf & "正しいパスワードを入力して下さい。")
                txtPassword.Focus()
            End If
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing here leaves _IsCheckOk False.
        Me.Close()
    End Sub

    Private Sub Bond901_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    End Sub

    Private Sub Bond901_Load(sender As Object, e As EventArgs) Handles Me.Load
    End Sub

    ''' <summary>
    ''' The expected password is the weekday number (1–7, Sunday being 1 by default) followed by the
    ''' date's characters in reverse, so a Monday gives "2" then the reversed digits.
    ''' </summary>
    Private Function makePassword() As String
        Dim sysDate As String = String.Empty
        If SharedInfo.MyDatabase Is Nothing Then
            ' Without a database connection, the local clock is used instead.
            sysDate = Now().ToString("yyyyMMdd")
        Else
            sysDate = SharedInfo.MyDatabase.GetSysDate(False)
        End If
        ' CType splits the date string into its characters so the loop below can walk them
        ' backwards.
        Dim chr = CType(sysDate, System.Char())
        Dim woy As String = Weekday(SharedDate.ConvertDate(sysDate))
        Dim pass As String = woy
        For i As Integer = chr.Count - 1 To 0 Step -1
            pass &= chr(i)
        Next
        Return pass
    End Function

End Class

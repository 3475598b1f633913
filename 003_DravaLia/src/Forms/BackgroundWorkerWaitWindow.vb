Namespace Forms
    ''' <summary>
    ''' 呼出し元(メインスレッド)で処理を行う間、待ち画面を表示します。
    ''' Monoのフォームドライバは1つのUIスレッドを前提とするため、待ち画面は同じUIスレッド上に
    ''' モードレスで表示し、状態が変わるたびに再描画します。
    ''' </summary>
    Public Class BackgroundWorkerWaitWindow
        Implements IDisposable

        Public Event WaitWindowDoWork(sender As Object, e As WaitWindowDoWorkEventArgs)

        Private _window As WaitWindow = Nothing
        Private _cancel As Boolean = False
        Private _message As String = ""
        Private _pgMaximum As Integer = 100
        Private _pgValue As Integer = 0

        Public Function GetCancel() As Boolean
            If _window IsNot Nothing Then
                Application.DoEvents()
                _cancel = _cancel OrElse _window.JobCancel
            End If
            Return _cancel
        End Function

        Public Sub SetCancel(value As Boolean)
            _cancel = value
            If _window IsNot Nothing Then _window.JobCancel = value
        End Sub

        Public Function GetMessage() As String
            Return _message
        End Function

        Public Sub SetMessage(value As String)
            _message = value
            If _window IsNot Nothing Then
                _window.Message = value
                _window.Refresh()
            End If
        End Sub

        ''' <summary>待ち画面を表示します。処理は呼出し元のスレッドで続けます。</summary>
        Public Sub ShowJobIsMainThread(owner As Form)
            If _window Is Nothing Then
                _window = New WaitWindow
                Dim frm As FormExBase = TryCast(owner, FormExBase)
                If frm IsNot Nothing Then frm.WaitWinSetting.InitForm(_window)
                If _message.Length <> 0 Then _window.Message = _message Else _message = _window.Message
                _window.MyProgressBar.Maximum = _pgMaximum
                _window.MyProgressBar.Value = _pgValue
                _window.StartPosition = FormStartPosition.CenterScreen
            End If
            _window.Show(owner)
            _window.Refresh()
        End Sub

        Public Sub ShowWindow()
            If _window IsNot Nothing Then
                _window.Visible = True
                _window.Refresh()
            End If
        End Sub

        Public Sub HideWindow()
            If _window IsNot Nothing Then _window.Hide()
        End Sub

        Public Sub CloseWindow()
            If _window IsNot Nothing Then
                _window.Close()
                _window.Dispose()
                _window = Nothing
            End If
        End Sub

        Public Sub SetPgBarMaximum(max As Integer)
            _pgMaximum = max
            If _window IsNot Nothing Then _window.MyProgressBar.Maximum = max
        End Sub

        Public Sub SetPgBarNext()
            If _pgValue < _pgMaximum Then _pgValue += 1
            If _window IsNot Nothing Then
                _window.MyProgressBar.Value = Math.Min(_pgValue, _window.MyProgressBar.Maximum)
                _window.Refresh()
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            CloseWindow()
        End Sub
    End Class
End Namespace

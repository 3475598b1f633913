Namespace Errors
    ''' <summary>
    ''' 処理されなかった例外の処理（ログ出力とエラーメッセージ表示）
    ''' </summary>
    ''' <remarks>
    ''' Creating the handler hooks Application.ThreadException and AppDomain.UnhandledException,
    ''' so an exception that no caller catches reaches CatchError. Derived classes override
    ''' CatchError and call MyBase.CatchError.
    ''' </remarks>
    Public Class ExceptionHandler

        Private _logFilePath As String = ""
        Private _isExportLog As Boolean = False
        Private _isSilent As Boolean = False

        Public Sub New()
            AddHandler Application.ThreadException, AddressOf OnThreadException
            AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf OnUnhandledException
        End Sub

        ''' <summary>ログファイルのパス</summary>
        Public Property LogFilePath As String
            Get
                Return _logFilePath
            End Get
            Set(value As String)
                _logFilePath = value
            End Set
        End Property

        ''' <summary>ログファイルへ出力する場合 True</summary>
        Public Property IsExportLog As Boolean
            Get
                Return _isExportLog
            End Get
            Set(value As Boolean)
                _isExportLog = value
            End Set
        End Property

        ''' <summary>メッセージを表示しない場合 True</summary>
        Public Property IsSilent As Boolean
            Get
                Return _isSilent
            End Get
            Set(value As Boolean)
                _isSilent = value
            End Set
        End Property

        Private Sub OnThreadException(sender As Object, e As System.Threading.ThreadExceptionEventArgs)
            CatchError(e.Exception, False)
        End Sub

        Private Sub OnUnhandledException(sender As Object, e As UnhandledExceptionEventArgs)
            Dim ex As Exception = TryCast(e.ExceptionObject, Exception)
            If ex IsNot Nothing Then CatchError(ex, False)
        End Sub

        ''' <summary>
        ''' 例外をログファイルに出力し（IsExportLog）、メッセージを表示します（IsSilent でない場合）。
        ''' </summary>
        ''' <param name="ex">発生した例外</param>
        ''' <param name="isConsole">メッセージを標準エラーに出力する場合 True、メッセージボックスの場合 False</param>
        Protected Overridable Sub CatchError(ByVal ex As Exception, ByVal isConsole As Boolean)
            If _isExportLog AndAlso Not String.IsNullOrEmpty(_logFilePath) Then
                Dim sb As New System.Text.StringBuilder
                sb.AppendLine(Now.ToString("yyyy/MM/dd HH:mm:ss.fff"))
                sb.AppendLine(ex.ToString)
                System.IO.File.AppendAllText(_logFilePath, sb.ToString, System.Text.Encoding.GetEncoding("shift_jis"))
            End If
            If _isSilent Then Exit Sub
            Dim msg As String = "予期しないエラーが発生しました。" & vbCrLf & ex.Message
            If isConsole Then
                Console.Error.WriteLine(msg)
            Else
                Forms.MessageBoxExBase.ShowError(msg)
            End If
        End Sub

    End Class
End Namespace

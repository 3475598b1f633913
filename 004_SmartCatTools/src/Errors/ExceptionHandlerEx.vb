' Extends the base exception handler: it logs the error, points the base log path at a new
' timestamped file in the same folder, and lets the base handle it. For any of four connection
' messages it then ends the process with exit code 1.
Imports SmartCatTools.Utility
Namespace Errors
Public Class ExceptionHandlerEx
    Inherits DravaLia.Errors.ExceptionHandler

    Protected Overrides Sub CatchError(ByVal ex As System.Exception, ByVal isConsole As Boolean)

        Try
            ' Failures while writing this log are swallowed so the handling below still runs.
            Dim eHash As Hashtable = LorvaNex.LogWriterUtility.LogAdd("エラー情報", LogMessageUtility.GetBaseExceptionInfo(ex, ""), Nothing)
            LorvaNex.LogWriterUtility.LogError(ex.Message, eHash)
        Catch exp As Exception
            'エラー作成時にエラーが発生してもスルー
        End Try


        ' Keeps everything up to and including the last backslash; with no backslash, LastIndexOf
        ' gives -1, so the prefix is empty and the file name stands alone.
        Dim CurrentPath As String = MyBase.LogFilePath.Substring(0, MyBase.LogFilePath.LastIndexOf("\") + 1)
        Dim logFileName As String = "NorrotoSystemError_" & Format(Now, "yyyyMMdd_HHmmssFFF") & ".log"
        MyBase.LogFilePath = CurrentPath & logFileName
        MyBase.CatchError(ex, isConsole)

        Select Case ex.Message
            Case "The Connection is broken.", "The Connection is not open.", "The Connection is not set.", "Connection is not open"
                If MyBase.IsSilent = False Then
                    Dim sb As New System.Text.StringBuilder
                    sb.AppendLine("データベース接続がありません。")
                    sb.AppendLine("システムを再起動してください。")
                    DravaLia.Forms.MessageBoxExBase.ShowError(sb.ToString())
                End If
                System.Environment.Exit(1)
            Case Else
        End Select

    End Sub

End Class
End Namespace

' Extends the library exception handler. Each error reaching CatchError is logged through
' LorvaNex.LogWriterUtility. The handler then gets a fresh timestamped LogFilePath before the base
' handler is called, and the process ends when the error signals a lost database connection.
' Option Compare Text makes those message checks case-insensitive.
Option Compare Text

Imports GetScInfoForAWS.Utility

Namespace Errors

    Public Class ExceptionHandlerEx
        Inherits DravaLia.Errors.ExceptionHandler

        Protected Overrides Sub CatchError(ByVal ex As System.Exception, ByVal isConsole As Boolean)

            ' A failure while logging is swallowed so the remaining handling still runs.
            Try
                Dim Kosu As Hashtable = LorvaNex.LogWriterUtility.LogAdd("エラー情報", LogMessageUtility.GetBaseExceptionInfo(ex, ""), Nothing)
                LorvaNex.LogWriterUtility.LogError(ex.Message, Kosu)

            Catch ex2 As System.Exception
            End Try

            ' Keeps the folder up to and including the last backslash; with no backslash the
            ' prefix is empty and only the new file name remains.
            Dim filePath As String = Me.LogFilePath.Substring(0, Me.LogFilePath.LastIndexOf("\") + 1)
            Dim fileName = "NorrotoSystemError_" + Format(Now, "yyyyMMdd_HHmmssFFF") + ".log"
            Me.LogFilePath = filePath + fileName

            MyBase.CatchError(ex, isConsole)

            'このアプリケーション専用の解決策----------------------------------------------
            Dim errorMessage As String = ex.Message
            If errorMessage = "The Connection is broken." _
            OrElse errorMessage = "The Connection is not open." _
            OrElse errorMessage = "The Connection is not set." _
            OrElse errorMessage = "Connection is not open" Then

                If Me.IsSilent = False Then
                    Dim sb As New Text.StringBuilder
                    sb.AppendLine("データベース接続がありません。")
                    sb.AppendLine("システムを再起動してください。")
                    DravaLia.Forms.MessageBoxExBase.ShowError(sb.ToString())
                End If
                ' Exit code 1 ends the process after the base handler has run, even when IsSilent
                ' suppresses the message.
                Environment.Exit(1)
            End If
            '------------------------------------------------------------------------------
        End Sub
    End Class

End Namespace

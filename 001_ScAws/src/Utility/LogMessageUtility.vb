' Helpers for reporting errors and progress to the log and the user. The three message methods
' each write to the log at their level and then, unless display is False, show a matching message
' box. Processing builds a short progress text from two counters. GetBaseExceptionInfo builds a
' full report from an exception: message, trimmed stack trace, SQL text for data-access
' exceptions, then the same for each inner exception in turn.
Imports System.Text
Imports System.Text.RegularExpressions
Imports LorvaNex
Imports DravaLia.Exceptions
Imports DravaLia.Forms

Namespace Utility

Public Class LogMessageUtility

    ''' <summary>
    ''' エラーメッセージ処理
    ''' </summary>
    ''' <param name="msg"></param>
    Public Shared Sub ErrorMessage(ByVal msg As String, Optional ByVal display As Boolean = True)
        ' The log is written before the dialog, so the message is recorded even when display is
        ' False.
        LogWriterUtility.LogError(msg)
        If display Then
            MessageBoxExBase.ShowError(msg)
        End If
    End Sub

    ''' <summary>
    ''' 警告メッセージ処理
    ''' </summary>
    ''' <param name="msg"></param>
    Public Shared Sub WarnMessage(ByVal msg As String, Optional ByVal display As Boolean = True)
        LogWriterUtility.LogWarn(msg)
        If display Then
            MessageBoxExBase.ShowWarning(msg)
        End If
    End Sub

    ''' <summary>
    ''' 情報メッセージ処理
    ''' </summary>
    ''' <param name="msg"></param>
    Public Shared Sub InfoMessage(ByVal msg As String, Optional ByVal display As Boolean = True)
        LogWriterUtility.LogInfo(msg)
        If display Then
            MessageBoxExBase.ShowInformation(msg)
        End If
    End Sub

    ''' <summary>
    ''' アクセス処理中(進捗通知)
    ''' </summary>
    ''' <param name="now"></param>
    ''' <param name="max"></param>
    ''' <returns></returns>
    Public Shared Function Processing(ByVal now As Integer, ByVal max As Integer) As String
        ' For example Processing(3, 10) returns "3 / 10 処理中です"; no range check is made.
        Return now.ToString & " / " & max.ToString & " " & "処理中です"
    End Function

    ''' <summary>
    ''' 例外の詳細情報文字列を作成します。
    ''' </summary>
    ''' <param name="ex">対象の例外情報</param>
    ''' <param name="msg">先頭に付加する文字列</param>
    ''' <returns>例外情報文字列</returns>
    ''' <remarks>
    ''' 内部で使用する場合は、一番最初に呼ばれた例外箇所から表示されるように、
    ''' 2回目以降の呼び出しで渡された第二引数を元に作成された文字列を、
    ''' 先頭にして返却します。
    ''' </remarks>
    Public Shared Function GetBaseExceptionInfo(ByVal ex As Exception, Optional ByVal msg As String = "") As String

        ' 例外詳細を格納するビルダーを作成します。
        Dim sb_ex_info As New StringBuilder(msg)

        ' エラーメッセージを出力します。
        sb_ex_info.AppendLine("[ システム定義のエラーメッセージ ]")
        sb_ex_info.AppendLine(ex.Message)
        sb_ex_info.AppendLine()

        ' トレース情報を出力します。
        sb_ex_info.AppendLine("[ トレース情報 ]")
        ' If() turns a missing stack trace into an empty string before splitting on CRLF; each
        ' line is trimmed to drop its indentation.
        Dim str_traces As String() = Regex.Split(If(ex.StackTrace, String.Empty), vbCrLf)
        For i As Integer = 0 To str_traces.Length - 1
            sb_ex_info.AppendLine(str_traces(i).Trim)
        Next
        sb_ex_info.AppendLine()

        ' 共通ライブラリ標準の例外なら、SQL情報を出力します。
        If TypeOf ex Is DataAccessBaseException Then
            Dim dbException As DataAccessBaseException = DirectCast(ex, DataAccessBaseException)
            ' The SQL text is appended only when the exception is this data-access type.
            sb_ex_info.AppendLine(dbException.ExportSqlString())
        End If

        ' 内部例外があるなら、処理を続行します。
        If ex.InnerException IsNot Nothing Then
            sb_ex_info.AppendLine("--------------------------------------------------------------------------------------")
            sb_ex_info.AppendLine()
            sb_ex_info.AppendLine()

            ' 再帰呼び出しで内部例外のログを取得し、今までの情報の後ろに追加します。
            sb_ex_info.Append(GetBaseExceptionInfo(ex.InnerException))
        End If

        Return sb_ex_info.ToString

    End Function

End Class

End Namespace

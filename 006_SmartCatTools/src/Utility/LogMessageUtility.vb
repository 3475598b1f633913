Imports LorvaNex.LogWriterUtility
Imports DravaLia.Forms.MessageBoxExBase
Imports DravaLia.Exceptions
Imports System.Text
Imports System.Text.RegularExpressions

Namespace Utility
''' <summary>
''' Each Message pair writes the log entry first and then shows a message box only when display is
''' True, which is the default. The Line variants differ only in which logging call they make.
''' </summary>
Public Class LogMessageUtility

    Public Shared Sub ErrorMessage(ByVal msg As String, Optional display As Boolean = True)
        LogError(msg)
        If (display) Then ShowError(msg)
    End Sub

    Public Shared Sub ErrorLineMessage(ByVal msg As String, Optional display As Boolean = True)
        LogLineError(msg)
        If (display) Then ShowError(msg)
    End Sub

    Public Shared Sub WarnMessage(ByVal msg As String, Optional display As Boolean = True)
        LogWarn(msg)
        If (display) Then ShowWarning(msg)
    End Sub

    Public Shared Sub WarnLineMessage(ByVal msg As String, Optional display As Boolean = True)
        LogLineWarn(msg)
        If (display) Then ShowWarning(msg)
    End Sub

    Public Shared Sub InfoMessage(ByVal msg As String, Optional display As Boolean = True)
        LogInfo(msg)
        If (display) Then ShowInformation(msg)
    End Sub

    Public Shared Sub InfoLineMessage(ByVal msg As String, Optional display As Boolean = True)
        LogLineInfo(msg)
        If (display) Then ShowInformation(msg)
    End Sub


    ''' <summary>
    ''' It builds a report of the optional msg prefix, the exception message, the trimmed trace
    ''' lines and, for DataAccessBaseException, its SQL export, then appends the same report for
    ''' each inner exception.
    ''' </summary>
    Public Shared Function GetBaseExceptionInfo(ByVal ex As Exception, Optional ByVal msg As String = "") As String
        ' msg seeds the builder with no newline, so the header follows it on the same line unless
        ' msg ends with a line break.
        Dim sb As New StringBuilder(msg)
        sb.AppendLine("[ システム定義のエラーメッセージ ]")
        sb.AppendLine(ex.Message)
        sb.AppendLine()

        sb.AppendLine("[ トレース情報 ]")
        ' An exception that was never thrown has no StackTrace; it becomes an empty string and
        ' yields one blank trace line. The split is on CRLF only.
        Dim strErrTrace() As String = Regex.Split(If(ex.StackTrace, String.Empty), vbCrLf)
        For i As Integer = 0 To strErrTrace.Length - 1
            sb.AppendLine(strErrTrace(i).Trim)
        Next
        sb.AppendLine()

        If TypeOf ex Is DataAccessBaseException Then
            ' The TypeOf check above ensures this conversion succeeds.
            Dim dbEx As DataAccessBaseException = ex
            sb.AppendLine(dbEx.ExportSqlString)
        End If

        If Not (ex.InnerException Is Nothing) Then
            sb.AppendLine("--------------------------------------------------------------------------------------")
            sb.AppendLine()
            sb.AppendLine()

            ' The recursion goes one level per inner exception and passes no msg, so only the
            ' outermost report carries the caller's prefix.
            sb.Append(GetBaseExceptionInfo(ex.InnerException))
        End If

        Return sb.ToString

    End Function

End Class

End Namespace

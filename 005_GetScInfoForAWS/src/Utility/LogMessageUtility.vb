Imports System.Text
Imports System.Text.RegularExpressions
Imports DravaLia.Exceptions
Namespace Utility
    Public Class LogMessageUtility

        ''' <summary>
        ''' This builds a text report of the exception and, recursively, of every inner exception.
        ''' msg prefixes only the outermost block, because the recursive call leaves it out.
        ''' </summary>
        Public Shared Function GetBaseExceptionInfo(ByVal ex As Exception, Optional ByVal msg As String = "") As String
            Dim logMessage As New StringBuilder(msg)

            'システム定義のエラーメッセージ
            logMessage.AppendLine("[ システム定義のエラーメッセージ ]")
            logMessage.AppendLine(ex.Message)
            logMessage.AppendLine()

            'トレース情報
            logMessage.AppendLine("[ トレース情報 ]")

            ' スタックトレースの抽出
            Dim tsTraceInfo As String = If(ex.StackTrace, String.Empty)
            ' A null stack trace becomes an empty string and gives one blank line. Otherwise each
            ' frame is split on CRLF and trimmed of its indentation.
            Dim strTemp As String() = Regex.Split(tsTraceInfo, vbCrLf)
            For i As Integer = 0 To strTemp.Length - 1
                logMessage.AppendLine(strTemp(i).Trim)
            Next

            logMessage.AppendLine()


            'DataAccessBaseExceptionならSQL文を出力
            If TypeOf ex Is DataAccessBaseException Then
                ' Database access exceptions also contribute the SQL text they carry.
                Dim sqlEx As DataAccessBaseException = DirectCast(ex, DataAccessBaseException)
                logMessage.AppendLine(sqlEx.ExportSqlString)
            End If

            'innerexceptionがあるなら追記
            If ex.InnerException IsNot Nothing Then
                ' Each inner exception follows a separator and two blank lines, to any depth of
                ' nesting.
                logMessage.AppendLine("--------------------------------------------------------------------------------------")
                logMessage.AppendLine()
                logMessage.AppendLine()

                logMessage.Append(GetBaseExceptionInfo(ex.InnerException))
            End If

            Return logMessage.ToString
        End Function

    End Class
End Namespace

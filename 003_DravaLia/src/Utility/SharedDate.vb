Imports System.Globalization

Namespace Utility
    ''' <summary>
    ''' 日付の共有ユーティリティ
    ''' </summary>
    Public Class SharedDate

        ''' <summary>yyyyMMdd または yyyy/MM/dd の文字列を日付に変換します（形式が違う場合は FormatException）。</summary>
        Public Shared Function ConvertDate(ByVal s As String) As Date
            Return Date.ParseExact(s, New String() {"yyyyMMdd", "yyyy/MM/dd"}, CultureInfo.InvariantCulture, DateTimeStyles.None)
        End Function

    End Class
End Namespace

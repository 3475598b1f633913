Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace Utility
    ''' <summary>
    ''' 入力値チェックの共有ユーティリティ。すべて文字列を受け取り、条件を満たす場合 True を返します。
    ''' </summary>
    Public Class SharedCheck

        ''' <summary>半角数字のみ（0 以上の整数）</summary>
        Public Shared Function IsNumber(ByVal s As String) As Boolean
            Return s IsNot Nothing AndAlso Regex.IsMatch(s, "^[0-9]+$")
        End Function

        ''' <summary>数値（負数・小数を含む）</summary>
        Public Shared Function IsNumeric(ByVal s As String) As Boolean
            Return s IsNot Nothing AndAlso Regex.IsMatch(s, "^-?[0-9]+(\.[0-9]+)?$")
        End Function

        ''' <summary>
        ''' 数値（整数部 maxIntDigits 桁以内、小数部 maxFracDigits 桁以内、allowMinus が True の場合は負数も可）
        ''' </summary>
        Public Shared Function IsNumeric(ByVal s As String, ByVal allowMinus As Boolean, ByVal maxIntDigits As Integer, ByVal maxFracDigits As Integer) As Boolean
            If Not IsNumeric(s) Then Return False
            If s.StartsWith("-") Then
                If Not allowMinus Then Return False
                s = s.Substring(1)
            End If
            Dim parts() As String = s.Split("."c)
            If parts(0).Length > maxIntDigits Then Return False
            If parts.Length > 1 AndAlso parts(1).Length > maxFracDigits Then Return False
            Return True
        End Function

        ''' <summary>半角文字のみ（Shift_JIS で 1 バイトの文字）</summary>
        Public Shared Function IsNarrowChar(ByVal s As String) As Boolean
            Return s IsNot Nothing AndAlso SharedString.GetByteCount(s) = s.Length
        End Function

        ''' <summary>全角文字のみ（Shift_JIS で 2 バイトの文字）</summary>
        Public Shared Function IsWideChar(ByVal s As String) As Boolean
            Return s IsNot Nothing AndAlso SharedString.GetByteCount(s) = s.Length * 2
        End Function

        ''' <summary>英大文字を含まない</summary>
        Public Shared Function IsLowerChar(ByVal s As String) As Boolean
            Return s IsNot Nothing AndAlso s = s.ToLowerInvariant
        End Function

        ''' <summary>英小文字を含まない</summary>
        Public Shared Function IsUpperChar(ByVal s As String) As Boolean
            Return s IsNot Nothing AndAlso s = s.ToUpperInvariant
        End Function

        ''' <summary>日付（yyyy/MM/dd）</summary>
        Public Shared Function IsLongDateF(ByVal s As String) As Boolean
            Return IsDate(s, "yyyy/MM/dd")
        End Function

        ''' <summary>日付（yyyy/MM）</summary>
        Public Shared Function IsShortDateF(ByVal s As String) As Boolean
            Return IsDate(s, "yyyy/MM")
        End Function

        ''' <summary>日付（yyyyMMdd）</summary>
        Public Shared Function IsLongDateUf(ByVal s As String) As Boolean
            Return IsDate(s, "yyyyMMdd")
        End Function

        ''' <summary>日付（yyyyMM）</summary>
        Public Shared Function IsShortDateUf(ByVal s As String) As Boolean
            Return IsDate(s, "yyyyMM")
        End Function

        ''' <summary>月日（MMdd、2 月 29 日を含む）</summary>
        Public Shared Function IsMonthDateUf(ByVal s As String) As Boolean
            Return s IsNot Nothing AndAlso IsDate("2000" & s, "yyyyMMdd")
        End Function

        ''' <summary>ファイルが存在する</summary>
        Public Shared Function IsFilePath(ByVal s As String) As Boolean
            Return System.IO.File.Exists(s)
        End Function

        ''' <summary>保存先ファイルのフォルダが存在する</summary>
        Public Shared Function IsDirectoryPathWithFile(ByVal s As String) As Boolean
            If String.IsNullOrEmpty(s) Then Return False
            Dim dir As String = System.IO.Path.GetDirectoryName(s)
            Return Not String.IsNullOrEmpty(dir) AndAlso System.IO.Directory.Exists(dir)
        End Function

        ''' <summary>フォルダが存在する</summary>
        Public Shared Function IsDirectoryPath(ByVal s As String) As Boolean
            Return System.IO.Directory.Exists(s)
        End Function

        ''' <summary>電話番号（ハイフン区切り、例 03-1234-5678）</summary>
        Public Shared Function IsTelHaihun(ByVal s As String) As Boolean
            Return s IsNot Nothing AndAlso Regex.IsMatch(s, "^[0-9]{2,5}-[0-9]{1,4}-[0-9]{4}$")
        End Function

        ''' <summary>郵便番号（ハイフン区切り、例 123-4567）</summary>
        Public Shared Function IsZipHaihun(ByVal s As String) As Boolean
            Return s IsNot Nothing AndAlso Regex.IsMatch(s, "^[0-9]{3}-[0-9]{4}$")
        End Function

        Private Shared Function IsDate(ByVal s As String, ByVal format As String) As Boolean
            Dim d As Date
            Return s IsNot Nothing AndAlso Date.TryParseExact(s, format, CultureInfo.InvariantCulture, DateTimeStyles.None, d)
        End Function

    End Class
End Namespace

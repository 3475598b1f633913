' Converts between stored plain strings and their display forms: comma-grouped numbers with fixed
' decimals, postal codes, dates, times, and free patterns filled through '@' placeholders. It also
' normalises text and digits for search comparison. Each F function pairs with an UnF function
' that removes the separators it added. The format functions check the length and, where relevant,
' digits via SharedCheck.IsNumber, and return the input unchanged when it does not fit, so
' applying them to already formatted or partial input is harmless. Every numeric overload ends in
' MyNumericF, which builds a composite format string.
Option Strict On
Option Explicit On
Imports System.Text

Namespace Utility
    ''' <summary>
    ''' フォーマット変換です
    ''' </summary>
    ''' <remarks></remarks>
    Public Class SharedFormat
        '数値データ変換用メソッド-------------------------------------------
#Region "数値データ変換用メソッドです"
        ''' <summary>
        ''' 数値データをフォーマットした文字列に戻します(int型)
        ''' </summary>
        ''' <param name="src">変換元の整数値</param>
        ''' <returns>対象文字列</returns>
        ''' <remarks>カンマ編集</remarks>
        Public Shared Function NumericF(ByVal src As Integer) As String
            ' Whole-number overloads pass 0 decimals, so the result has grouping only, e.g.
            ' 1234567 becomes "1,234,567".
            Return MyNumericF(src, 0)
        End Function

        ''' <summary>
        ''' 数値データをフォーマットした文字列に戻します(long型)
        ''' </summary>
        ''' <param name="src">変換元の整数値</param>
        ''' <returns>対象文字列</returns>
        ''' <remarks>カンマ編集</remarks>
        Public Shared Function NumericF(ByVal src As Long) As String
            Return MyNumericF(src, 0)
        End Function

        ''' <summary>
        ''' 数値データをフォーマットした文字列に戻します(Double型)
        ''' </summary>
        ''' <param name="src">変換元の数値</param>
        ''' <returns>対象文字列</returns>
        ''' <remarks>カンマ編集</remarks>
        Public Shared Function NumericF(ByVal src As Double) As String
            ' The Double goes through its string form into Decimal, so formatting works on the
            ' value as the Double displays it. Rounding to 0 decimals then happens in MyNumericF,
            ' e.g. 2.4 becomes "2".
            Return MyNumericF(Decimal.Parse(src.ToString), 0)
        End Function

        ''' <summary>
        ''' 数値データをフォーマットした文字列に戻します(Decimal型)
        ''' </summary>
        ''' <param name="src">変換元の数値</param>
        ''' <returns>対象文字列</returns>
        ''' <remarks>カンマ編集</remarks>
        Public Shared Function NumericF(ByVal src As Decimal) As String
            Return MyNumericF(src, 0)
        End Function

        ''' <summary>
        ''' 数値データをフォーマットした文字列に戻します(string型)
        ''' </summary>
        ''' <param name="src">変換元の数値</param>
        ''' <returns>対象文字列</returns>
        ''' <remarks>カンマ編集</remarks>
        Public Shared Function NumericF(ByVal src As String) As String
            Dim wNum As Decimal
            ' Text that does not parse as a Decimal is returned unchanged instead of raising an
            ' error; "1234" becomes "1,234".
            If Decimal.TryParse(src, wNum) = False Then Return src
            Return MyNumericF(wNum, 0)
        End Function

        ''' <summary>
        ''' 数値データをフォーマットした文字列に戻します(int型)
        ''' </summary>
        ''' <param name="src">数値 </param>
        ''' <param name="flt">小数点以下の桁数</param>
        ''' <returns>対象文字列</returns>
        ''' <remarks>カンマ編集</remarks>
        Public Shared Function NumericF(ByVal src As Integer, ByVal flt As Integer) As String
            ' flt sets a fixed number of decimals; for an Integer it only adds zeros, e.g. 5 with
            ' flt 2 gives "5.00".
            Return MyNumericF(src, flt)
        End Function

        ''' <summary>
        ''' 数値データをフォーマットした文字列に戻します(long型)
        ''' </summary>
        ''' <param name="src">数値 </param>
        ''' <param name="flt">小数点以下の桁数</param>
        ''' <returns>対象文字列</returns>
        ''' <remarks>カンマ編集</remarks>
        Public Shared Function NumericF(ByVal src As Long, ByVal flt As Integer) As String
            Return MyNumericF(src, flt)
        End Function

        ''' <summary>
        ''' 数値データをフォーマットした文字列に戻します(Double型)
        ''' </summary>
        ''' <param name="src">変換元の数値</param>
        ''' <param name="flt">小数点以下の桁数</param>
        ''' <returns>対象文字列</returns>
        ''' <remarks>カンマ編集</remarks>
        Public Shared Function NumericF(ByVal src As Double, ByVal flt As Integer) As String
            ' Same Double-to-Decimal route as the one-argument form, then formatted with flt
            ' decimals.
            Return MyNumericF(Decimal.Parse(src.ToString), flt)
        End Function

        ''' <summary>
        ''' 数値データをフォーマットした文字列に戻します(Decimal型)
        ''' </summary>
        ''' <param name="src">変換元の数値</param>
        ''' <param name="flt">小数点以下の桁数</param>
        ''' <returns>対象文字列</returns>
        ''' <remarks>カンマ編集</remarks>
        Public Shared Function NumericF(ByVal src As Decimal, ByVal flt As Integer) As String
            Return MyNumericF(src, flt)
        End Function

        ''' <summary>
        ''' 数値データをフォーマットした文字列に戻します(string型)
        ''' </summary>
        ''' <param name="src">数値 </param>
        ''' <param name="flt">小数点以下の桁数</param>
        ''' <returns>対象文字列</returns>
        ''' <remarks>カンマ編集</remarks>
        Public Shared Function NumericF(ByVal src As String, ByVal flt As Integer) As String
            Dim wNum As Decimal
            ' Unparseable text is passed back as is; parsed values are formatted with flt
            ' decimals.
            If Decimal.TryParse(src, wNum) = False Then Return src
            Return MyNumericF(wNum, flt)
        End Function

        ''' <summary>
        ''' 数値データをフォーマットされていない文字列に戻します
        ''' </summary>
        ''' <param name="src">変換元の文字列</param>
        ''' <returns>対象文字列</returns>
        ''' <remarks>文字列のままカンマ(,)を削除し、小数点以下の末尾の０をカットする</remarks>
        Public Shared Function NumericUnF(ByVal src As String) As String
            ' Commas are removed first, so "1,234" becomes "1234".
            src = src.Replace(",", "")
            If src.Length = 0 Then Return src
            ' Without a decimal point, trailing zeros are part of the integer and are kept, e.g.
            ' "1200" stays "1200".
            If src.IndexOf(".") = -1 Then Return src
            ' Zeros after the point are dropped, and a point left at the end is then removed. For
            ' example, "1,234.500" gives "1234.5" and "1,200.00" gives "1200".
            src = src.TrimEnd("0"c)
            ' The point itself survives TrimEnd, so the string is never empty when its last
            ' character is checked.
            If src.Substring(src.Length - 1, 1) = "." Then
                src = src.Replace(".", "")
            End If
            Return src
        End Function

        ''' <summary>
        ''' 数値データのフォーマット編集
        ''' </summary>
        ''' <param name="src">数値</param>
        ''' <param name="flt">小数点以下の桁数</param>
        ''' <returns>対象文字列</returns>
        ''' <remarks></remarks>
        Private Shared Function MyNumericF(ByVal src As Decimal, ByVal flt As Integer) As String
            ' Builds a composite format such as "{0:#,##0}" for 0 decimals or "{0:#,##0.00}" for
            ' 2; a zero or negative flt adds no decimal part. With flt 1, 1234.56 gives "1,234.6",
            ' with rounding done by the format. Grouping and decimal symbols come from the current
            ' culture.
            Dim wFstyle As New StringBuilder
            wFstyle.Append("{0:#,##0")
            If flt > 0 Then wFstyle.Append(".").Append("".PadLeft(flt, "0"c))
            wFstyle.Append("}")
            Return String.Format(wFstyle.ToString, src)
        End Function
#End Region

        '郵便番号-----------------------------------------------------------
#Region "郵便番号のフォーマット変換です"
        ''' <summary>
        ''' 文字列郵便番号のフォーマット変換を行います
        ''' </summary>
        ''' <param name="src">郵便番号</param>
        ''' <returns>フォーマット変換した郵便番号</returns>
        ''' <remarks></remarks>
        Public Shared Function ZipF(ByVal src As String) As String
            ' Only a 7-character all-digit code is reformatted, e.g. "1234567" becomes "123-4567".
            ' Anything else, including a code that already has a hyphen, is returned as is.
            If src.Length <> 7 Then Return src
            If SharedCheck.IsNumber(src) = False Then Return src
            Return src.Substring(0, 3) & "-" & src.Substring(3)
        End Function

        ''' <summary>
        ''' 文字列郵便番号をフォーマットされていない文字列に戻します
        ''' </summary>
        ''' <param name="src">郵便番号</param>
        ''' <returns>文字列の郵便番号</returns>
        ''' <remarks>ハイフンのみカット</remarks>
        Public Shared Function ZipUnF(ByVal src As String) As String
            ' Removes every hyphen, not only the one ZipF inserts.
            Return src.Replace("-", "")
        End Function
#End Region

        '日付---------------------------------------------------------------
#Region "日付のフォーマット変換です"
        ''' <summary>
        ''' 文字列日付のフォーマット変換を行います
        ''' </summary>
        ''' <param name="src">日付年月日</param>
        ''' <returns>フォーマット変換した日付年月日</returns>
        ''' <remarks></remarks>
        Public Shared Function DateYmdF(ByVal src As String) As String
            ' Expects exactly 8 digits laid out as 4-2-2, e.g. "12345678" becomes "1234/56/78".
            ' The digits are not checked as a real calendar date.
            If src.Length <> 8 Then Return src
            If SharedCheck.IsNumber(src) = False Then Return src
            Return src.Substring(0, 4) & "/" & src.Substring(4, 2) & "/" & src.Substring(6, 2)
        End Function

        ''' <summary>
        ''' 文字列日付年月日をフォーマットされていない文字列に戻します
        ''' </summary>
        ''' <param name="src">日付年月日</param>
        ''' <returns>編集されていない日付年月日</returns>
        ''' <remarks></remarks>
        Public Shared Function DateYmdUnF(ByVal src As String) As String
            ' Removes every slash, reversing DateYmdF.
            Return src.Replace("/", "")
        End Function

        ''' <summary>
        ''' 文字列日付のフォーマット変換を行います
        ''' </summary>
        ''' <param name="src">日付年月</param>
        ''' <returns>フォーマット変換した日付年月</returns>
        ''' <remarks></remarks>
        Public Shared Function DateYmF(ByVal src As String) As String
            ' Six digits laid out as 4-2, e.g. "123456" becomes "1234/56".
            If src.Length <> 6 Then Return src
            If SharedCheck.IsNumber(src) = False Then Return src
            Return src.Substring(0, 4) & "/" & src.Substring(4, 2)
        End Function

        ''' <summary>
        ''' 文字列年月をフォーマットされていない文字列に戻します
        ''' </summary>
        ''' <param name="src">日付年月</param>
        ''' <returns>他されていない日付年月</returns>
        ''' <remarks></remarks>
        Public Shared Function DateYmUnF(ByVal src As String) As String
            Return src.Replace("/", "")
        End Function

        ''' <summary>
        ''' 文字列日付のフォーマット変換を行います
        ''' </summary>
        ''' <param name="src">日付年月日</param>
        ''' <returns>フォーマット変換した日付年月日</returns>
        ''' <remarks></remarks>
        Public Shared Function DateSYmdF(ByVal src As String) As String
            ' Also takes six digits, but splits them 2-2-2, e.g. "123456" becomes "12/34/56". The
            ' caller's choice of function, not the input, decides which layout is used.
            If src.Length <> 6 Then Return src
            If SharedCheck.IsNumber(src) = False Then Return src
            Return src.Substring(0, 2) & "/" & src.Substring(2, 2) & "/" & src.Substring(4, 2)
        End Function

        ''' <summary>
        ''' 文字列日付年月日をフォーマットされていない文字列に戻します
        ''' </summary>
        ''' <param name="src">日付年月日</param>
        ''' <returns>他されていない日付年月日</returns>
        ''' <remarks></remarks>
        Public Shared Function DateSYmdUnF(ByVal src As String) As String
            Return src.Replace("/", "")
        End Function

        ''' <summary>
        ''' 文字列日付のフォーマット変換を行います
        ''' </summary>
        ''' <param name="src">日付月日</param>
        ''' <returns>フォーマット変換した月日</returns>
        ''' <remarks></remarks>
        Public Shared Function DateMdF(ByVal src As String) As String
            ' Four digits split 2-2, e.g. "1234" becomes "12/34".
            If src.Length <> 4 Then Return src
            If SharedCheck.IsNumber(src) = False Then Return src
            Return src.Substring(0, 2) & "/" & src.Substring(2, 2)
        End Function

        ''' <summary>
        ''' 文字列年月をフォーマットされていない文字列に戻します
        ''' </summary>
        ''' <param name="src">月日</param>
        ''' <returns>他されていない月日</returns>
        ''' <remarks></remarks>
        Public Shared Function DateMdUnF(ByVal src As String) As String
            ' Removes every slash, reversing DateMdF.
            Return src.Replace("/", "")
        End Function
#End Region

        '時間---------------------------------------------------------------
#Region "時間のフォーマット変換です"
        ''' <summary>
        ''' 文字列時刻のフォーマット変換を行います
        ''' </summary>
        ''' <param name="src">時刻時分秒</param>
        ''' <returns>フォーマット変換した時刻時分秒</returns>
        ''' <remarks></remarks>
        Public Shared Function TimeHmsF(ByVal src As String) As String
            ' Six digits split 2-2-2 with colons, e.g. "123456" becomes "12:34:56". The values are
            ' not checked as a real time.
            If src.Length <> 6 Then Return src
            If SharedCheck.IsNumber(src) = False Then Return src
            Return src.Substring(0, 2) & ":" & src.Substring(2, 2) & ":" & src.Substring(4, 2)
        End Function

        ''' <summary>
        ''' 文字列時刻時分秒をフォーマットされていない文字列に戻します
        ''' </summary>
        ''' <param name="src">時刻時分秒</param>
        ''' <returns>他されていない時刻時分秒</returns>
        ''' <remarks></remarks>
        Public Shared Function TimeHmsUnF(ByVal src As String) As String
            ' Removes every colon, reversing TimeHmsF.
            Return src.Replace(":", "")
        End Function
#End Region

        'オリジナル---------------------------------------------------------
#Region "オリジナルフォーマット変換です"
        ''' <summary>
        ''' オリジナルフォーマットの変換
        ''' </summary>
        ''' <param name="src">変換元の文字列</param>
        ''' <param name="fstyle">変換形式文字列</param>
        ''' <returns>変換後の文字列</returns>
        ''' <remarks>fstyle:変換形式文字列='@'が含まれる 変換形式文字列の@数=変換元の文字数</remarks>
        Public Shared Function OriginalF(ByVal src As String, ByVal fstyle As String) As String
            ' With no '@' in the pattern there is nothing to fill, and src is returned unchanged.
            If fstyle.IndexOf("@") = -1 Then Return src
            ' The number of '@' characters, measured as the length lost when they are removed,
            ' must equal src's length; otherwise src is returned unchanged. For example,
            ' "@@@-@@@@" holds 7.
            If fstyle.Length - fstyle.Replace("@", "").Length <> src.Length Then Return src
            Dim wBuf As New StringBuilder
            Dim wCnt As Integer = 0
            ' Walks the pattern, replacing each '@' with the next source character in order and
            ' copying every other character literally. So "@@@-@@@@" with "1234567" gives
            ' "123-4567".
            For i As Integer = 0 To fstyle.Length - 1
                If fstyle.Substring(i, 1) = "@" Then
                    wBuf.Append(src.Substring(wCnt, 1))
                    wCnt += 1
                Else
                    wBuf.Append(fstyle.Substring(i, 1))
                End If
            Next
            Return wBuf.ToString
        End Function
#End Region

        '検索用 フォーマット-----------------------------------------------
#Region "文字列検索用に文字列をフォーマットします"
        ''' <summary>
        ''' 文字列を検索用にフォーマットします
        ''' </summary>
        ''' <param name="value">変換前の文字列</param>
        ''' <returns>フォーマット後の文字列</returns>
        ''' <remarks>
        ''' 半角・大文字に変換してから検索する
        ''' ハイフン（－）は異種のものを統合して検索する
        ''' </remarks>
        Public Shared Function SearchFormatString(ByVal value As String) As String
            ' Hiragana is turned into katakana first, because narrowing produces half-width forms
            ' only for katakana. Narrow then makes full-width letters, digits and katakana
            ' half-width, and ToUpper removes case differences. Spaces are removed, and the listed
            ' dash variants, including the half-width prolonged sound mark that narrowing produces
            ' from ー, become "-". Both stored values and search input need this treatment for
            ' matches to line up.
            Return StrConv(StrConv(value, VbStrConv.Katakana, 0), VbStrConv.Narrow, 0).ToUpper() _
                                                       .Replace(" ", "") _
                                                       .Replace("ｰ", "-") _
                                                       .Replace("―", "-") _
                                                       .Replace("‐", "-")
        End Function

        ''' <summary>
        ''' 文字列を検索用の数に利用（連番固定桁など）文字列をフォーマット
        ''' </summary>
        ''' <param name="value">変換前の文字列</param>
        ''' <returns>フォーマット後の文字列</returns>
        ''' <remarks>半角の数値のみを取得する（数値以外等は取り除かれる）</remarks>
        Public Shared Function SearchFormatNumber(ByVal value As String) As String
            Dim wReturn As New StringBuilder

            ' Works on a character copy of value. Like "#" matches a single digit, so only digits
            ' are kept: "No.00-12" gives "0012".
            Dim wWork As String = New String(value.ToCharArray)
            For i As Integer = 0 To wWork.Count - 1
                If wWork(i) Like "#" Then wReturn.Append(wWork(i))
            Next

            Return wReturn.ToString
        End Function
#End Region

    End Class

End Namespace

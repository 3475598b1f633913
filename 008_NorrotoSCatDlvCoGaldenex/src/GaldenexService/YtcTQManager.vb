' Validates, builds, steps and formats twelve-character TQ numbers and seven-digit SWK codes, all
' through shared functions with no state. A TQ number is eleven digits plus a check digit equal to
' the eleven-digit value mod 7. Hyphens are stripped before every TQ check, and MoveTQNumber,
' NextTQNumber and BackTQNumber recompute the check digit after shifting the value.
' RangeTQNumberEx walks the caller's TQRangeEntity list in MeisaiSeq order, jumping to the next
' range's start when a number leaves the current range and wrapping to the lowest sequence after
' the last one. The builders throw BaseException on bad input, while FormatTQNumber and
' FormatSwkNumber return unusable input unchanged.
Imports Norroto.SCat.DlvCo.Galdenex.Entity
Imports DravaLia.Exceptions

Namespace GaldenexService
Public Class YtcTQManager
    ''' <summary>
    ''' TQ番号の書式チェック＋チェックデジットチェック
    ''' </summary>
    ''' <param name="tqNumber"></param>
    ''' <returns></returns>
    Public Shared Function IsTQCheckDigit(ByVal tqNumber As String) As Boolean

        ' Nothing is reported as not valid instead of reaching Replace, which would throw.
        If tqNumber Is Nothing Then
            Return False
        End If

        '---ハイフン無しに
        tqNumber = tqNumber.Replace("-", "")
        ' Only the full twelve-character form passes, so an eleven-digit number without its check
        ' digit is rejected here even though CreateTQCheckDigit would accept it.
        If tqNumber.Length <> 12 Then
            Return False
        End If

        ' If the first 11 characters are not numeric, CreateTQCheckDigit would throw, so this
        ' method returns False before calling it.
        Dim seqNumber As Int64
        If Int64.TryParse(tqNumber.Substring(0, 11), seqNumber) = False Then
            Return False
        End If
        ' CreateTQCheckDigit reads only the first eleven characters, so the twelfth character is
        ' compared against its result. For example, 123456789013 gives 12345678901 mod 7 = 3,
        ' which matches the last character, so the method returns True.
        Dim strCkDigit = CreateTQCheckDigit(tqNumber)
        If tqNumber.Substring(11, 1) <> strCkDigit Then
            Return False
        End If

        Return True

    End Function
    ''' <summary>
    ''' TQ番号のチェックデジットを作成する
    ''' </summary>
    ''' <param name="tqNumber">TQ番号11桁</param>
    ''' <returns></returns>
    Public Shared Function CreateTQCheckDigit(ByVal tqNumber As String) As String

        If tqNumber Is Nothing Then
            Throw New BaseException("CreateTQCheckDigitの引数(tqNumber)にNothingが指定されています。", False)
        End If

        '---ハイフン無しに
        tqNumber = tqNumber.Replace("-", "")
        ' Both eleven and twelve characters are accepted, so the same function can build a digit
        ' for a new number or check an existing one.
        If tqNumber.Length <> 11 AndAlso tqNumber.Length <> 12 Then
            Throw New BaseException("CreateTQCheckDigitの引数(tqNumber：" & tqNumber & ")の桁数に誤りがあります。", False)
        End If

        '---12桁の場合は末尾を除いた11桁でチェックデジット作成
        Dim seqNumber As Int64
        If Int64.TryParse(tqNumber.Substring(0, 11), seqNumber) = False Then
            Throw New BaseException("CreateTQCheckDigitの引数(tqNumber：" & tqNumber & ")を数値に変換できません。", False)
        End If

        ' The value has no sign because hyphens were removed, so the digit is always one character
        ' from 0 to 6. For example, 12345678901 gives 3.
        Return (seqNumber Mod 7L).ToString()

    End Function
    ''' <summary>
    ''' TQ番号にチェックデジットを付与する
    ''' </summary>
    ''' <param name="tqNumber">TQ番号11桁(ハイフンなし)</param>
    ''' <returns></returns>
    Public Shared Function AddTQCheckDigit(ByVal tqNumber As String) As String

        ' The check digit is computed first, so Nothing or a non-numeric value fails inside
        ' CreateTQCheckDigit. The length test below then rejects twelve-character input that
        ' CreateTQCheckDigit would have accepted.
        Dim checkDigit = CreateTQCheckDigit(tqNumber)

        If tqNumber.Replace("-", "").Length <> 11 Then
            Throw New BaseException("AddTQCheckDigitの引数(tqNumber：" & tqNumber & ")の桁数に誤りがあります。", False)
        End If

        ' The digit is appended to the caller's string as given, with any hyphens kept.
        Return tqNumber & checkDigit

    End Function
    ''' <summary>
    ''' SWKｺｰﾄﾞのチェックデジットを作成する
    ''' </summary>
    ''' <param name="swkCode">SWKｺｰﾄﾞ７桁</param>
    ''' <returns></returns>
    Public Overloads Shared Function CreateSwkCheckDigit(ByVal swkCode As String) As String

        If swkCode Is Nothing Then
            Throw New BaseException("CreateSwkCheckDigitの引数(swkCode)にNothingが指定されています。", False)
        End If

        ' SWK codes are not stripped of hyphens, so the code must be exactly seven characters that
        ' parse as a number.
        If swkCode.Length <> 7 Then
            Throw New BaseException("CreateSwkCheckDigitの引数(swkCode：" & swkCode & ")の桁数に誤りがあります。", False)
        End If

        Dim seqNumber As Int64
        If Int64.TryParse(swkCode, seqNumber) = False Then
            Throw New BaseException("CreateSwkCheckDigitの引数(swkCode：" & swkCode & ")を数値に変換できません。", False)
        End If

        ' This uses the same mod 7 rule as TQ numbers; for example, 0123456 gives 123456 mod 7 =
        ' 4.
        Return (seqNumber Mod 7L).ToString()

    End Function
    ''' <summary>
    ''' SWKｺｰﾄﾞにチェックデジットを付与する
    ''' </summary>
    ''' <param name="swkCode">SWKｺｰﾄﾞ7桁(ハイフンなし)</param>
    ''' <param name="addSsBit">バーコード用にSSビットを付与するか</param>
    ''' <returns></returns>
    Public Shared Function AddSwkCheckDigit(ByVal swkCode As String, ByVal addSsBit As Boolean) As String

        ' Any failure, including a BaseException from CreateSwkCheckDigit, is rethrown wrapped in
        ' a new BaseException.
        Try
            Dim checkDigit = CreateSwkCheckDigit(swkCode)


            ' For example, 0123456 becomes 01234564 without the SS bit and a01234564a with it.
            If addSsBit = False Then
                '---SWKｺｰﾄﾞにチェックデジットを付与して返す
                Return swkCode & checkDigit
            End If

            '---バーコードに埋め込む場合はSSビットを付与
            Return "a" & swkCode & checkDigit & "a"

        Catch ex As Exception
            Throw New BaseException(ex, True)
        End Try

    End Function
    ''' <summary>
    ''' TQ番号を加減算する
    ''' </summary>
    ''' <param name="tqNumber">TQ番号(ハイフン有無どちらも可)</param>
    ''' <param name="isFormat">フォーマット(ハイフン有)で返却する場合True</param>
    ''' <param name="moveValue">加減算したい値(減算する場合はマイナス符号付で指定)</param>
    ''' <returns></returns>
    Public Overloads Shared Function MoveTQNumber(ByVal tqNumber As String, ByVal isFormat As Boolean, _
                                                  ByVal moveValue As Decimal) As String

        If tqNumber Is Nothing Then
            Throw New BaseException("MoveTQNumberの引数(tqNumber)にNothingが指定されています。", False)
        End If

        '---ハイフン無しに
        tqNumber = tqNumber.Replace("-", "")
        If tqNumber.Length <> 11 AndAlso tqNumber.Length <> 12 Then
            Throw New BaseException("MoveTQNumberの引数(tqNumber：" & tqNumber & ")の桁数に誤りがあります。", False)
        End If

        '---12桁の場合は末尾を除いた11桁を数値化
        Dim seqNumber As Int64
        ' Only the first eleven digits are used, so any existing check digit is discarded and
        ' recomputed after the shift. moveValue goes through Convert.ToInt64, which rounds any
        ' fraction.
        If Int64.TryParse(tqNumber.Substring(0, 11), seqNumber) = False Then
            Throw New BaseException("MoveTQNumberの引数(tqNumber：" & tqNumber & ")を数値に変換できません。", False)
        End If

        '---加減算
        seqNumber = seqNumber + Convert.ToInt64(moveValue)

        '---範囲チェック
        If seqNumber < 0 Then
            Throw New BaseException("MoveTQNumberの引数(tqNumber：" & tqNumber & ")を加減算した結果、最小値を下回っています。", False)
        End If
        ' The shifted value must fit in eleven digits, so 99999999999 is the largest accepted
        ' value.
        If seqNumber > 99999999999 Then
            Throw New BaseException("MoveTQNumberの引数(tqNumber：" & tqNumber & ")を加減算した結果、最大値を上回っています。", False)
        End If

        ' Padding keeps the leading zeros so the fixed Substring positions below line up; for
        ' example, 42 becomes 00000000042.
        Dim strNumber = seqNumber.ToString().PadLeft(11, "0"c)

        Dim checkDigit = CreateTQCheckDigit(strNumber)

        If isFormat = False Then
            Return strNumber + checkDigit
        Else
            ' For example, 12345678901 moved by 1 becomes 12345678902 with check digit 4, which
            ' gives 1234-5678-9024, or 123456789024 unformatted.
            With strNumber
                Return String.Format( _
                    "{0}-{1}-{2}{3}", _
                    .Substring(0, 4), .Substring(4, 4), .Substring(8, 3), checkDigit _
                    )
            End With
        End If

    End Function
    ''' <summary>
    ''' TQ番号を１減算する
    ''' </summary>
    ''' <param name="tqNumber">TQ番号(ハイフン有無どちらも可)</param>
    ''' <param name="isFormat">フォーマット(ハイフン有)で返却する場合True</param>
    ''' <returns></returns>
    Public Overloads Shared Function BackTQNumber(ByVal tqNumber As String, ByVal isFormat As Boolean) As String

        Return MoveTQNumber(tqNumber, isFormat, -1D)

    End Function
    ''' <summary>
    ''' TQ番号を１加算する
    ''' </summary>
    ''' <param name="tqNumber">TQ番号(ハイフン有無どちらも可)</param>
    ''' <param name="isFormat">フォーマット(ハイフン有)で返却する場合True</param>
    ''' <returns></returns>
    Public Overloads Shared Function NextTQNumber(ByVal tqNumber As String, ByVal isFormat As Boolean) As String

        Return MoveTQNumber(tqNumber, isFormat, 1D)

    End Function
    ''' <summary>
    ''' TQ番号を１加算する
    ''' </summary>
    ''' <param name="tqRanges">TQレンジ(データセット)</param>
    ''' <param name="tqNumber">TQ番号(ハイフン有無どちらも可)</param>
    ''' <param name="isFormat">フォーマット(ハイフン有)で返却する場合True</param>
    ''' <param name="hasRotate">TQ番号が循環した場合True</param>
    ''' <returns></returns>
    Public Overloads Shared Function NextTQNumber(ByVal tqRanges As List(Of TQRangeEntity), _
                                                  ByVal tqNumber As String, _
                                                  ByVal isFormat As Boolean, _
                                                  ByRef hasRotate As Boolean) As String

        ' This takes the only element of a one-item list, so unlike the other overload it follows
        ' the ranges and may jump to another range's start or wrap.
        Return RangeTQNumberEx(tqRanges, tqNumber, 1D, isFormat, hasRotate).First()

    End Function
    ''' <summary>
    ''' TQ番号の値を１ずつ加算し、指定の数取得する
    ''' </summary>
    ''' <param name="tqRanges">TQレンジ(データセット)</param>
    ''' <param name="tqStart">開始TQ番号(ハイフン有無どちらも可)</param>
    ''' <param name="tqCount">TQ個数</param>
    ''' <param name="isFormat">フォーマット(ハイフン有)で返却する場合True</param>
    ''' <param name="hasRotate">TQ番号が循環した場合True</param>
    ''' <returns></returns>
    Public Overloads Shared Function RangeTQNumberEx(ByVal tqRanges As List(Of TQRangeEntity), _
                                                     ByVal tqStart As String, _
                                                     ByVal tqCount As Decimal, _
                                                     ByVal isFormat As Boolean, _
                                                     ByRef hasRotate As Boolean) As List(Of String)

        '---開始TQ番号はｍｉｎ・ｍａｘ・ｒange・次を検索するために使用されるのでハイフン無し
        Dim nowNumber = tqStart.Replace("-", "")
        ' The first eleven characters are compared as strings with the range bounds. This matches
        ' numeric order only because the bounds are eleven digits as well, which AddTQCheckDigit
        ' enforces whenever a start number is used.
        Dim orgNum = nowNumber.Substring(0, 11)

        '---現在のレンジを取得
        Dim nowRange = tqRanges.Where(Function(x) x.StartNumberToFormat <= orgNum And x.EndNumberToFormat >= orgNum).FirstOrDefault()
        Dim meisaiNo As Decimal
        ' When tqStart lies in no range, counting begins one below the start of the
        ' lowest-sequence range, so the first number produced is that start itself. Min throws if
        ' tqRanges is empty.
        If nowRange Is Nothing Then
            '---レンジがない場合は末尾から循環したと判断
            meisaiNo = tqRanges.Min(Function(x) x.MeisaiSeq)
            nowRange = tqRanges.Where(Function(x) x.MeisaiSeq = meisaiNo).First()
            '---循環した場合は最初のレンジの開始番号の1つ前を起点にする
            nowNumber = BackTQNumber(AddTQCheckDigit(nowRange.StartNumberToFormat), False)

        Else
            '---レンジがある場合は通し番号を取得
            meisaiNo = nowRange.MeisaiSeq
        End If

        ' tqStart itself is never included because each pass advances before adding. A tqCount of
        ' zero or less returns an empty list.
        Dim adjusted As New List(Of String)

        '---１ずつシフトした分を取得
        For i As Decimal = 1 To tqCount

            '---次のTQ番号
            nowNumber = NextTQNumber(nowNumber, False)
            orgNum = nowNumber.Substring(0, 11)

            '---レンジが変わった場合は次のレンジをセット
            If nowRange.StartNumberToFormat > orgNum OrElse _
               nowRange.EndNumberToFormat < orgNum Then

                ' This expects the last element to hold the highest MeisaiSeq and the sequence
                ' numbers to be consecutive. The meisaiNo + 1 lookup below uses First, which
                ' throws when no range has that number.
                If tqRanges.Last.MeisaiSeq <= meisaiNo Then
                    '---次のレンジがない場合は末尾から循環したと判断
                    meisaiNo = tqRanges.Min(Function(x) x.MeisaiSeq)
                    ' hasRotate is only ever set to True here and never cleared, so its value on
                    ' entry carries through.
                    hasRotate = True
                Else
                    '---次のレンジ
                    meisaiNo = meisaiNo + 1
                End If
                '---次のレンジ取得
                nowRange = tqRanges.Where(Function(x) x.MeisaiSeq = meisaiNo).First()
                ' For example, take range 1 covering 00000000010 to 00000000012 and range 2
                ' starting at 00000000020. Stepping past 00000000012 gives 00000000013, which
                ' leaves range 1, so range 2's start number with its check digit is added instead.
                nowNumber = nowRange.StartNumberToFormat
                '---次のレンジの最初の番号にチェックデジット付与
                nowNumber = AddTQCheckDigit(nowNumber)
            End If

            If isFormat = True Then
                ' FormatTQNumber splits only twelve-character values, and every number built in
                ' this loop has twelve characters.
                adjusted.Add(FormatTQNumber(nowNumber))
            Else
                adjusted.Add(nowNumber)
            End If

        Next

        Return adjusted

    End Function
    ''' <summary>
    ''' TQ番号をフォーマット分割する
    ''' </summary>
    ''' <param name="tqNumber"></param>
    ''' <returns></returns>
    Public Shared Function FormatTQNumber(ByVal tqNumber As String) As String

        If tqNumber Is Nothing Then
            Return tqNumber
        End If

        ' Input that is already hyphenated has fourteen characters and is returned as it is. For
        ' example, 123456789013 becomes 1234-5678-9013.
        If tqNumber.Length <> 12 Then
            Return tqNumber
        End If

        With tqNumber
            Return String.Format( _
                "{0}-{1}-{2}", _
                .Substring(0, 4), .Substring(4, 4), .Substring(8, 4) _
                )
        End With

    End Function
    ''' <summary>
    ''' SWKｺｰﾄﾞをフォーマット分割する
    ''' </summary>
    ''' <param name="swkCode"></param>
    ''' <returns></returns>
    Public Shared Function FormatSwkNumber(ByVal swkCode As String) As String

        If swkCode Is Nothing Then
            Return swkCode
        End If

        If swkCode.Length <> 7 Then
            Return swkCode
        End If

        ' For example, 0123456 becomes 12-34-56 and 1234567 becomes 123-45-67.
        If swkCode.Substring(0, 1) = "0" Then
            '---先頭が0の場合は先頭1桁を削って2桁１グループ
            With swkCode
                Return String.Format( _
                    "{0}-{1}-{2}", _
                    .Substring(1, 2), .Substring(3, 2), .Substring(5, 2) _
                    )
            End With
        Else
            '---それ以外は先頭3桁１グループ
            With swkCode
                Return String.Format( _
                    "{0}-{1}-{2}", _
                    .Substring(0, 3), .Substring(3, 2), .Substring(5, 2) _
                    )
            End With
        End If

    End Function
    ''' <summary>
    ''' SWKｺｰﾄﾞから局番部分を抽出する
    ''' </summary>
    ''' <param name="swkCode"></param>
    ''' <returns></returns>
    Public Shared Function FormatSwkKoNumber(ByVal swkCode As String) As String

        Dim formatted As String = Nothing

        ' For example, 0123456 yields 34, which is the middle group that FormatSwkNumber shows.
        If swkCode Is Nothing Then
            '---引数にnullが渡された場合
            formatted = swkCode
        ElseIf swkCode.Length <> 7 Then
            '---パラメータ異常の場合：空文字を設定
            formatted = ""
        ElseIf swkCode.Substring(0, 1) = "0" Then
            '---先頭が0の場合は4桁目から2桁を局番部分としてｾｯﾄ
            formatted = swkCode.Substring(3, 2)
        End If

        Return formatted

    End Function

End Class
End Namespace

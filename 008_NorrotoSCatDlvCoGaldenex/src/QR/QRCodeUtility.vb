' Builds Base64 QR payload strings for three layouts. Each public method wraps the caller's data
' area in a header of fixed pieces: Shift_JIS spaces as hex, an OMR tag, an end code, a tag number
' and a data length. It then fits every data field to a fixed width with DelChar2, EditPlace,
' EditName and Conv10To16. After that, it joins header, data and end tag and hands the text to
' ConvertQRCode, which parses it two characters at a time as hex bytes. GetQRCode alone sends its
' data areas through CallSCatDES32Utility.DesProcess as one batch, while the mail and DM methods
' put the plain data-area text into DeccryptData.
Imports System.Text
Imports System.Text.RegularExpressions
Imports DravaLia.Utility
Imports Norroto.SCat.DlvCo.Galdenex.DES

Namespace QR
''' <summary>
''' QRコード取得
''' </summary>
''' <remarks></remarks>
Public Class QRCodeUtility

    ''' <summary>
    ''' QRコード取得（配達先変更で使用）
    ''' </summary>
    ''' <param name="entSourceList">入力データ</param>
    ''' <returns>変換データ</returns>
    ''' <remarks></remarks>
    Public Shared Function GetQRCode(ByVal entSourceList As List(Of EntityQRCodeData)) As List(Of String)

        ' Passed as the side argument to EditPlace for ColectSinaDaikin, so that amount is
        ' zero-filled on the left instead of D-filled on the right.
        Dim strBunruiCode As String = "R"

        Dim listQRCode As New List(Of EntityQRCode)
        Dim listResult As New List(Of String)
        '送り状払番号を編集
        For Each entSource As EntityQRCodeData In entSourceList

            Dim entQR As New EntityQRCode

            ' Space(33) becomes 33 Shift_JIS bytes of 0x20, which is 66 characters of "20". Hex
            ' turns the decimal text "255" and "112" into hexadecimal digits, so each header piece
            ' is hex text.
            entQR.UserMessage = Conv10To16(Space(33))       '【１】ユーザーメッセージ用領域
            entQR.OMRID = Hex("255")                        '【２】OMR ID管理タグ
            entQR.EndCode = "00"                            '【３】終了コード
            entQR.TagNumber1 = "B080"                       '【４】タグ番号
            entQR.DataLength = Hex("112")                   '【５】データ長
            entQR.DataArea = entSource                      '【６】データ領域

            '依頼主電話番号部長制
            Dim ediDenwa As String = entQR.DataArea.IrainusiDenwaBG
            ' Phone numbers lose every non-digit and are then right-filled with D to 12
            ' characters. For example, "03-1234-5678" becomes "0312345678DD". D is itself a hex
            ' digit.
            ediDenwa = DelChar2(ediDenwa)
            ediDenwa = EditPlace(ediDenwa, 12)
            entQR.DataArea.IrainusiDenwaBG = ediDenwa

            '依頼主郵便番号部長制
            Dim ediIrainusiYubinBG As String = entQR.DataArea.IrainusiYubinBG
            ' Postal codes are handled the same way at width 8, so "123-4567" becomes "1234567D".
            ediIrainusiYubinBG = DelChar2(ediIrainusiYubinBG)
            ediIrainusiYubinBG = EditPlace(ediIrainusiYubinBG, 8)
            entQR.DataArea.IrainusiYubinBG = ediIrainusiYubinBG

            '依頼主名漢字部長制
            Dim ediIrainusinNM16 As String = entQR.DataArea.IrainusinNM
            ' Names are fitted to 30 by EditName first and only then written as Shift_JIS byte hex
            ' text, so the width limit applies to the name, not to its hex form.
            ediIrainusinNM16 = EditName(ediIrainusinNM16)
            ediIrainusinNM16 = Conv10To16(ediIrainusinNM16)
            entQR.DataArea.IrainusinNM = ediIrainusinNM16

            '送り先電話番号部長制
            Dim ediTodokesakiDenwaBG As String = entQR.DataArea.TodokesakiDenwaBG
            ediTodokesakiDenwaBG = DelChar2(ediTodokesakiDenwaBG)
            ediTodokesakiDenwaBG = EditPlace(ediTodokesakiDenwaBG, 12)
            entQR.DataArea.TodokesakiDenwaBG = ediTodokesakiDenwaBG

            '送り先郵便番号部長制
            Dim ediTodokesakiYubinNBG As String = entQR.DataArea.TodokesakiYubinBG
            ediTodokesakiYubinNBG = DelChar2(ediTodokesakiYubinNBG)
            ediTodokesakiYubinNBG = EditPlace(ediTodokesakiYubinNBG, 8)
            entQR.DataArea.TodokesakiYubinBG = ediTodokesakiYubinNBG

            '送り先名漢字部長制
            Dim ediTodokesakiNM16 As String = entQR.DataArea.TodokesakiNM
            ediTodokesakiNM16 = EditName(ediTodokesakiNM16)
            ediTodokesakiNM16 = Conv10To16(ediTodokesakiNM16)
            entQR.DataArea.TodokesakiNM = ediTodokesakiNM16

            'サイズ部長制
            Dim ediSizeHimokuCD As String = entQR.DataArea.SizeHimokuCD
            ' Size code and time slot are fitted to 4 with D fill but are not stripped of
            ' non-digits first.
            ediSizeHimokuCD = EditPlace(ediSizeHimokuCD, 4)
            entQR.DataArea.SizeHimokuCD = ediSizeHimokuCD

            '配達指定日部長制
            Dim ediHaitatuSiteibi As String = entQR.DataArea.HaitatuSiteibi
            ' The date keeps digits only, so "12/25" becomes "1225", and it is then D-filled or
            ' cut to 4.
            ediHaitatuSiteibi = DelChar2(ediHaitatuSiteibi)
            ediHaitatuSiteibi = EditPlace(ediHaitatuSiteibi, 4)
            entQR.DataArea.HaitatuSiteibi = ediHaitatuSiteibi

            'GOROKU時間帯部長制
            Dim ediHaitatuJikanTai As String = entQR.DataArea.HaitatuJikanTai
            ediHaitatuJikanTai = EditPlace(ediHaitatuJikanTai, 4)
            entQR.DataArea.HaitatuJikanTai = ediHaitatuJikanTai

            '伝票番号部長制
            Dim ediDenpyouBG As String = entQR.DataArea.DenpyouBG
            ediDenpyouBG = DelChar2(ediDenpyouBG)
            ediDenpyouBG = EditPlace(ediDenpyouBG, 12)
            entQR.DataArea.DenpyouBG = ediDenpyouBG

            '発行主審査ＯＫフラグ部長制
            Dim ediHatuNinusiSinsaOKFlg As String = entQR.DataArea.HatuNinusiSinsaOKFlg
            ' The flag is fitted to 2 characters, right-filled with D or cut.
            ediHatuNinusiSinsaOKFlg = EditPlace(ediHatuNinusiSinsaOKFlg, 2)
            entQR.DataArea.HatuNinusiSinsaOKFlg = ediHatuNinusiSinsaOKFlg

            'カラメ品名大気信部長制
            Dim ediColectSinaDaikin As String = entQR.DataArea.ColectSinaDaikin
            ediColectSinaDaikin = DelChar2(ediColectSinaDaikin)
            ' The amount is left-filled with 0 to 6 characters, so "1,500" becomes "1500" and then
            ' "001500". A longer value keeps its rightmost six digits.
            ediColectSinaDaikin = EditPlace(ediColectSinaDaikin, 6, CChar("0"), strBunruiCode)
            entQR.DataArea.ColectSinaDaikin = ediColectSinaDaikin

            'カラメ集約区分コード部長制
            Dim ediKokyakuCode As String = entQR.DataArea.KokyakuCode
            ediKokyakuCode = DelChar2(ediKokyakuCode)
            ediKokyakuCode = EditPlace(ediKokyakuCode, 12)
            entQR.DataArea.KokyakuCode = ediKokyakuCode

            'カラメ分類コード部長制
            Dim ediBunruiCode As String = entQR.DataArea.BunruiCode
            ediBunruiCode = DelChar2(ediBunruiCode)
            ediBunruiCode = EditPlace(ediBunruiCode, 4)
            entQR.DataArea.BunruiCode = ediBunruiCode

            '運賃管理番号部長制
            Dim ediUntinKanriNo As String = entQR.DataArea.UntinKanriNo
            ediUntinKanriNo = EditPlace(ediUntinKanriNo, 2)
            entQR.DataArea.UntinKanriNo = ediUntinKanriNo

            '予備エリア
            'システム分類番号
            entQR.DataArea.SystemBunruiNo = "03"
            '予備
            entQR.DataArea.Yobi = "000000000000"

            '【７】終端タグ
            entQR.EndTag = "0000"                           '終端タグ

            ' Wrappers are collected so that DesProcess output can be matched back to them by
            ' position.
            listQRCode.Add(entQR)
        Next

        ' All data-area strings go to DesProcess in a single call with "0", in the same order as
        ' entSourceList.
        Dim listSource As List(Of String) = CallSCatDES32Utility.DesProcess(listQRCode.Select(Function(x) x.DataArea.ToString()).ToList(), "0")

        ' The loop runs over the returned list and indexes listQRCode at the same position, so the
        ' output must keep input order and must not hold more items than there were inputs.
        ' DeccryptData has to be set before ToDescryptString reads it.
        For Index As Integer = 0 To listSource.Count - 1
            listQRCode(Index).DataArea.DeccryptData = listSource(Index)
            Dim strResult As String = ConvertQRCode(listQRCode(Index).ToDescryptString())
            listResult.Add(strResult)
        Next

        Return listResult

    End Function

    ''' <summary>
    ''' QRコード取得
    ''' </summary>
    ''' <param name="entSource">入力データ</param>
    ''' <returns>変換データ</returns>
    ''' <remarks></remarks>
    Public Shared Function GetQRCode_Mail(ByVal entSource As EntityQRCodeData_Mail) As String

        '送り状払番号を編集
        Dim entQR As New EntityQRCode_Mail

        ' The header matches GetQRCode except for the tag number and a data length from Hex("22").
        ' Both Hex results are two digits, so the header is 66 + 2 + 2 + 4 + 2 = 76 characters.
        entQR.UserMessage = Conv10To16(Space(33))       '【１】ユーザーメッセージ用領域
        entQR.OMRID = Hex("255")                        '【２】OMR ID管理タグ
        entQR.EndCode = "00"                            '【３】終了コード
        entQR.TagNumber1 = "3088"                       '【４】タグ番号
        entQR.DataLength = Hex("22")                    '【５】データ長
        entQR.DataArea = entSource                      '【６】データ領域

        '伝票番号部長制
        Dim ediDenpyouBG As String = entQR.DataArea.DenpyouBG
        ' The slip number (12), sort code (8) and date (4) are digits only and D-filled, then "00"
        ' and 18 zeros follow. That makes a 44-character data area. With the 76-character header
        ' and the 4-character end tag, the total is 124, the length ConvertQRCode maps to a
        ' 62-byte buffer.
        ediDenpyouBG = DelChar2(ediDenpyouBG)
        ediDenpyouBG = EditPlace(ediDenpyouBG, 12)
        entQR.DataArea.DenpyouBG = ediDenpyouBG

        '仕分コード
        Dim ediSiwakeCode As String = entQR.DataArea.SiwakeCode
        ediSiwakeCode = DelChar2(ediSiwakeCode)
        ediSiwakeCode = EditPlace(ediSiwakeCode, 8)
        entQR.DataArea.SiwakeCode = ediSiwakeCode

        '配達指定日部長制
        Dim ediHaitatuSiteibi As String = entQR.DataArea.HaitatuSiteibi
        ediHaitatuSiteibi = DelChar2(ediHaitatuSiteibi)
        ediHaitatuSiteibi = EditPlace(ediHaitatuSiteibi, 4)
        entQR.DataArea.HaitatuSiteibi = ediHaitatuSiteibi

        'システム分類番号
        entQR.DataArea.SystemBunruiNo = "00"
        '予備
        entQR.DataArea.Yobi = "000000000000000000"

        '【７】終端タグ
        entQR.EndTag = "0000"                           '終端タグ

        Dim strSourceData As String = Nothing
        strSourceData = entQR.DataArea.ToString()

        If strSourceData Is Nothing Then
            Return Nothing
        End If

        ' There is no DesProcess step here. The plain data-area text becomes DeccryptData, which
        ' ToDescryptString places between the header and the end tag.
        entQR.DataArea.DeccryptData = strSourceData

        Dim strResult As String = ConvertQRCode(entQR.ToDescryptString())

        ' A Nothing from ConvertQRCode is passed on to the caller unchanged.
        If strResult Is Nothing Then
            Return Nothing
        End If

        Return strResult
    End Function

    ''' <summary>
    ''' BASE64変換した値を返す
    ''' </summary>
    ''' <param name="asInputdata">入力データ</param>
    ''' <returns>変換データ</returns>
    ''' <remarks></remarks>
    Private Shared Function ConvertQRCode(ByVal asInputdata As String) As String

        Dim bytWork As Integer = Nothing
        Dim intHendIndex As Integer = 0
        Dim bytOnePD2() As Byte
        ' A 124-character input, as in the mail layout, gets a 62-byte array (upper bound 61). Any
        ' other length gets 152 bytes. Slots that are never written stay 0 and are still encoded.
        If asInputdata.Length = 124 Then
            ReDim bytOnePD2(61)
        Else
            ReDim bytOnePD2(151)
        End If

        Dim intIndex As Integer = Nothing
        ' Reads two characters per step as one base-16 byte, so "20FF" gives 0x20 then 0xFF. A
        ' non-hex character makes Convert.ToInt32 throw FormatException, and an odd length makes
        ' Substring throw.
        For intIndex = 0 To asInputdata.Length - 1 Step 2

            bytWork = Convert.ToInt32(asInputdata.Substring(intIndex, 2), 16)

            bytOnePD2(intHendIndex) = CType(bytWork, Byte)
            intHendIndex = intHendIndex + 1

            If intHendIndex > bytOnePD2.Length Then
                Return Nothing
            End If

        Next

        ' Encodes the whole array, trailing zero bytes included, so 62 bytes always give 84 Base64
        ' characters.
        Return Convert.ToBase64String(bytOnePD2)

    End Function

    ''' <summary>
    ''' 文字列の16進数文字変換
    ''' </summary>
    ''' <param name="strData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function Conv10To16(ByVal strData As String) As String

        Dim strSourceData As String = strData


        Dim intIndex As Integer = Nothing
        Dim strHex As String = ""
        Dim strstrWrite As String = ""

        ' Each Shift_JIS byte is written with Hex, which adds no leading zero. A space (0x20)
        ' gives "20", so Space(33) gives 66 characters, but a byte below 0x10 gives a single
        ' digit.
        Dim byteData() As Byte = System.Text.Encoding.GetEncoding("Shift_JIS").GetBytes(strSourceData)
        For intIndex = 0 To byteData.Count - 1
            strstrWrite = Hex(byteData(intIndex))
            strHex = strHex & strstrWrite
        Next

        Return strHex

    End Function

    ''' <summary>
    ''' データの指定文字数
    ''' </summary>
    ''' <param name="strData">データ</param>
    ''' <param name="intlen">長さ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function EditPlace(ByVal strData As String, ByVal intlen As Integer) As String

        Dim chrReplace As Char = "D"
        Dim strSide As String = "L"

        ' The short form always fills with D on the right, then cuts to intlen.
        Return EditPlace(strData, intlen, chrReplace, strSide)
    End Function

    ''' <summary>
    ''' データの指定文字数
    ''' </summary>
    ''' <param name="strData">データ</param>
    ''' <param name="intlen">長さ</param>
    ''' <param name="chrReplace">置換文字</param>
    ''' <param name="strSide">L:右側を埋める R:左側を埋める</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function EditPlace(ByVal strData As String, ByVal intlen As Integer, ByVal chrReplace As Char, ByVal strSide As String) As String

        Dim strEdit As String = strData
        Dim intSideN As Integer = Nothing
        ' L pads on the right and keeps the first intlen via SharedString.ByteSubString, so "0312"
        ' at width 8 becomes "0312DDDD". R pads on the left and keeps the last intlen, starting at
        ' the byte count minus intlen, so "123" at width 12 with fill "0" becomes "000000000123".
        If strSide = "L" Then
            strEdit = strEdit.PadRight(intlen, chrReplace)
            strEdit = SharedString.ByteSubString(strEdit, 0, intlen)
        ElseIf strSide = "R" Then
            strEdit = strEdit.PadLeft(intlen, chrReplace)
            intSideN = SharedString.GetByteCount(strEdit)
            strEdit = SharedString.ByteSubString(strEdit, intSideN - intlen, intlen)
        End If

        ' A side other than L or R returns strData unchanged.
        Return strEdit

    End Function

    ''' <summary>
    ''' 名前を返す
    ''' </summary>
    ''' <param name="strData">名前</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function EditName(ByVal strData As String) As String

        Dim intLen As Integer = 30
        Dim intBetween As Integer = Nothing
        Dim intIndex As Integer = Nothing
        Dim strReplase9 As String = "　"
        Dim strReplase4 As String = " "
        Dim strEdit As String = strData

        ' The name is cut to 30 with SharedString.ByteSubString before its length is measured.
        strEdit = SharedString.ByteSubString(strEdit, intLen)

        intBetween = SharedString.GetByteCount(strEdit)

        ' A shorter name is filled toward 30. An odd count first gets a half-width space, then (30
        ' − count) \ 2 full-width spaces are appended. For example, a count of 25 becomes 26 and
        ' then gets two full-width spaces. A name already at 30 is returned as cut.
        If intBetween < intLen Then
            If intBetween Mod 2 <> 0 Then
                strEdit = strEdit & strReplase4
            End If
            For intIndex = 1 To (intLen - SharedString.GetByteCount(strEdit)) \ 2
                strEdit = strEdit & strReplase9
            Next
        End If
        Return strEdit

    End Function

    ''' <summary>
    ''' 数字以外の文字を除去
    ''' </summary>
    ''' <param name="strDat">修正データ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function DelChar2(ByVal strDat As String) As String

        ' Keeps only ASCII 0–9, so "03-1234-5678" becomes "0312345678". Regex.Replace throws
        ' ArgumentNullException when strDat is Nothing, so every field passed here needs a value.
        Dim relt As String = Regex.Replace(strDat, "[^0-9]", "")

        Return relt

    End Function


    ''' <summary>
    ''' QRコード取得
    ''' </summary>
    ''' <param name="entSource">入力データ</param>
    ''' <returns>変換データ</returns>
    ''' <remarks></remarks>
    Public Shared Function GetQRCode_DM(ByVal entSource As EntityQRCodeData_DM) As String

        '送り状払番号を編集
        Dim entQR As New EntityQRCode_DM

        ' The header is built exactly as in GetQRCode_Mail, with the same tag number and data
        ' length.
        entQR.UserMessage = Conv10To16(Space(33))       '【１】ユーザーメッセージ用領域
        entQR.OMRID = Hex("255")                        '【２】OMR ID管理タグ
        entQR.EndCode = "00"                            '【３】終了コード
        entQR.TagNumber1 = "3088"                       '【４】タグ番号
        entQR.DataLength = Hex("22")                    '【５】データ長
        entQR.DataArea = entSource                      '【６】データ領域

        '送り状番号（開始）
        Dim ediOkurijoBangoStart As String = entQR.DataArea.OkurijoBangoStart
        ' Start and end slip numbers are left-filled with 0 to 12 and keep their rightmost 12
        ' characters if longer, so "123" becomes "000000000123". Yobi is handled the same way at
        ' width 20.
        ediOkurijoBangoStart = EditPlace(ediOkurijoBangoStart, 12, CChar("0"), "R")
        entQR.DataArea.OkurijoBangoStart = ediOkurijoBangoStart

        '送り状番号（終了）
        Dim ediOkurijoBangoEnd As String = entQR.DataArea.OkurijoBangoEnd
        ediOkurijoBangoEnd = EditPlace(ediOkurijoBangoEnd, 12, CChar("0"), "R")
        entQR.DataArea.OkurijoBangoEnd = ediOkurijoBangoEnd

        '予備
        Dim ediYobi As String = entQR.DataArea.Yobi
        ediYobi = EditPlace(ediYobi, 20, CChar("0"), "R")
        entQR.DataArea.Yobi = ediYobi

        '終端タグ
        entQR.EndTag = "0000"

        Dim strSourceData As String = Nothing
        ' The data-area text is taken from entSource.ToString and becomes DeccryptData without a
        ' DesProcess step.
        strSourceData = entSource.ToString()

        If strSourceData Is Nothing Then
            Return Nothing
        End If

        entQR.DataArea.DeccryptData = strSourceData '構成文字
        Dim strResult As String = ConvertQRCode(entQR.ToDescryptString())

        If strResult Is Nothing Then
            Return Nothing
        End If

        ' The Base64 result replaces the plain text in entSource.DeccryptData, and that stored
        ' value is what the method returns.
        entSource.DeccryptData = strResult

        Return entSource.DeccryptData

    End Function

End Class
End Namespace

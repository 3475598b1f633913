Imports Norroto.SCat.DlvCo.Galdenex.QR
Imports Xunit

Public Class QRCodeTests

    ' 33 spaces of user message, OMR ID FF, end code 00.
    Private Shared ReadOnly Head As String = String.Concat(Enumerable.Repeat("20", 33)) & "FF00"

    Private Shared Function B64(hex As String) As String
        Return Convert.ToBase64String(Enumerable.Range(0, hex.Length \ 2).Select(Function(i) Convert.ToByte(hex.Substring(i * 2, 2), 16)).ToArray())
    End Function

    <Fact>
    Public Sub MailPayloadIsPlainFixedLayout()
        Dim data As New EntityQRCodeData_Mail With {.DenpyouBG = "1234-5678-9012", .SiwakeCode = "012-34-56", .HaitatuSiteibi = "12/25"}
        Dim qr = QRCodeUtility.GetQRCode_Mail(data)
        Assert.Equal(84, qr.Length)
        Assert.Equal(B64(Head & "308816" & "123456789012" & "0123456D" & "1225" & "00" & New String("0"c, 18) & "0000"), qr)
    End Sub

    <Fact>
    Public Sub DmPayloadIsPlainFixedLayout()
        Dim data As New EntityQRCodeData_DM With {.OkurijoBangoStart = "123", .OkurijoBangoEnd = "4567890123456"}
        Dim qr = QRCodeUtility.GetQRCode_DM(data)
        Assert.Equal(B64(Head & "308816" & "000000000123" & "567890123456" & New String("0"c, 20) & "0000"), qr)
        Assert.Equal(qr, data.DeccryptData)
    End Sub

    <Fact>
    Public Sub PayloadDataAreaIsDesEncrypted()
        Dim data As New EntityQRCodeData With {
            .IrainusiDenwaBG = "03-1234-5678", .IrainusiYubinBG = "100-0001", .IrainusinNM = "山田太郎",
            .TodokesakiDenwaBG = "06-9876-5432", .TodokesakiYubinBG = "530-0001", .TodokesakiNM = "大阪商店",
            .SizeHimokuCD = "60", .HaitatuSiteibi = "12/25", .HaitatuJikanTai = "1416", .DenpyouBG = "1234-5678-9012",
            .HatuNinusiSinsaOKFlg = "01", .ColectSinaDaikin = "1,500", .KokyakuCode = "012345678901", .BunruiCode = "01", .UntinKanriNo = "01"}
        Dim qr = QRCodeUtility.GetQRCode(New List(Of EntityQRCodeData) From {data})
        ' The plain data area (224 hex characters), names as Shift_JIS hex padded to 30 bytes.
        Assert.Equal("0312345678DD1000001D8E52936391BE985981408140814081408140814081408140814081408140" &
                     "0698765432DD5300001D91E58DE38FA49358814081408140814081408140814081408140814081" &
                     "4060DD122514161234567890120100150001234567890101DD0103000000000000", data.ToString())
        ' Expected value: the area DES-ECB encrypted with the test key in App.config (checked with Python's cryptography).
        Assert.Equal({"ICAgICAgICAgICAgICAgICAgICAgICAgICAgICAgICAg/wCwgHCq65C8izS82+WPf+q/zKOAgOko4BxvGErgthu4wHfF8eC2G7jAd8Xx" &
                      "ODAUrDrDLhhGKc2cFSunOXBmSbK5U2d54LYbuMB3xfHgthu4wHfF8Swt0n8zXiiz7RrBtN3NFcHIHjpDDQdhO5DopMAjL/xvAAA="}, qr.ToArray())
    End Sub

End Class

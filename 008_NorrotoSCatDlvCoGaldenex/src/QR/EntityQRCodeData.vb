Imports System.Text

Namespace QR
''' <summary>
''' QRコード データ領域
''' </summary>
''' <remarks></remarks>
Public Class EntityQRCodeData

    ''' <summary>
    ''' 依頼主電話番号部長制
    ''' </summary>
    Public Overridable Property IrainusiDenwaBG As String = ""

    ''' <summary>
    ''' 依頼主郵便番号部長制
    ''' </summary>
    Public Overridable Property IrainusiYubinBG As String = ""

    ''' <summary>
    ''' 依頼主名漢字部長制
    ''' </summary>
    Public Overridable Property IrainusinNM As String = ""

    ''' <summary>
    ''' 送り先電話番号部長制
    ''' </summary>
    Public Overridable Property TodokesakiDenwaBG As String = ""

    ''' <summary>
    ''' 送り先郵便番号部長制
    ''' </summary>
    Public Overridable Property TodokesakiYubinBG As String = ""

    ''' <summary>
    ''' 送り先名漢字部長制
    ''' </summary>
    Public Overridable Property TodokesakiNM As String = ""

    ''' <summary>
    ''' サイズ部長制
    ''' </summary>
    Public Overridable Property SizeHimokuCD As String = ""

    ''' <summary>
    ''' 配達指定日部長制
    ''' </summary>
    Public Overridable Property HaitatuSiteibi As String = ""

    ''' <summary>
    ''' GOROKU時間帯部長制
    ''' </summary>
    Public Overridable Property HaitatuJikanTai As String = ""

    ''' <summary>
    ''' 伝票番号部長制
    ''' </summary>
    Public Overridable Property DenpyouBG As String = ""

    ''' <summary>
    ''' 発行主審査ＯＫフラグ部長制
    ''' </summary>
    Public Overridable Property HatuNinusiSinsaOKFlg As String = ""

    ''' <summary>
    ''' カラメ品名大気信部長制
    ''' </summary>
    Public Overridable Property ColectSinaDaikin As String = ""

    ''' <summary>
    ''' カラメ集約区分コード部長制
    ''' </summary>
    Public Overridable Property KokyakuCode As String = ""

    ''' <summary>
    ''' カラメ分類コード部長制
    ''' </summary>
    Public Overridable Property BunruiCode As String = ""

    ''' <summary>
    ''' 運賃管理番号部長制
    ''' </summary>
    Public Overridable Property UntinKanriNo As String = ""

    ''' <summary>
    ''' システム分類番号
    ''' </summary>
    Public Overridable Property SystemBunruiNo As String = ""

    ''' <summary>
    ''' 予備
    ''' </summary>
    Public Overridable Property Yobi As String = ""

    ''' <summary>
    ''' 暗号化データ
    ''' </summary>
    Public Overridable Property DeccryptData As String

    ''' <summary>
    ''' インスタンスの文字列表現を取得する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function ToString() As String

        ' Fields in the order GetQRCode edits them, each at its fixed width there, 224 characters
        ' (DataLength 0x70 = 112 bytes).
        Dim sb As New StringBuilder

        '依頼主電話番号部長制
        sb.Append(IrainusiDenwaBG)

        '依頼主郵便番号部長制
        sb.Append(IrainusiYubinBG)

        '依頼主名漢字部長制
        sb.Append(IrainusinNM)

        '送り先電話番号部長制
        sb.Append(TodokesakiDenwaBG)

        '送り先郵便番号部長制
        sb.Append(TodokesakiYubinBG)

        '送り先名漢字部長制
        sb.Append(TodokesakiNM)

        'サイズ部長制
        sb.Append(SizeHimokuCD)

        '配達指定日部長制
        sb.Append(HaitatuSiteibi)

        'GOROKU時間帯部長制
        sb.Append(HaitatuJikanTai)

        '伝票番号部長制
        sb.Append(DenpyouBG)

        '発行主審査ＯＫフラグ部長制
        sb.Append(HatuNinusiSinsaOKFlg)

        'カラメ品名大気信部長制
        sb.Append(ColectSinaDaikin)

        'カラメ集約区分コード部長制
        sb.Append(KokyakuCode)

        'カラメ分類コード部長制
        sb.Append(BunruiCode)

        '運賃管理番号部長制
        sb.Append(UntinKanriNo)

        'システム分類番号
        sb.Append(SystemBunruiNo)

        '予備
        sb.Append(Yobi)

        Return sb.ToString()

    End Function

    ''' <summary>
    ''' 復号化文字列取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function ToDescryptString() As String

        Return DeccryptData

    End Function

End Class
End Namespace

Imports System.Text

Namespace QR
''' <summary>
''' QRコード
''' </summary>
''' <remarks></remarks>
Public Class EntityQRCodeData_Mail

    ''' <summary>
    ''' 伝票番号部長制
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property DenpyouBG As String = ""

    ''' <summary>
    ''' 仕分けコード
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property SiwakeCode As String = ""

    ''' <summary>
    ''' 配送指定日
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property HaitatuSiteibi As String = ""

    ''' <summary>
    ''' システム分類番号
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property SystemBunruiNo As String = ""

    ''' <summary>
    ''' 予備・滞貨管理番号
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property Yobi As String = ""

    ''' <summary>
    ''' 暗号化データ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property DeccryptData As String

    ''' <summary>
    ''' インスタンスの文字列表現を取得する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function ToString() As String

        ' Fields are joined in a fixed order with no separators, so each must already have its
        ' fixed width (12, 8, 4, 2 and 18 from GetQRCode_Mail) to give the 44-character data area.
        Dim sb As New StringBuilder

        '伝票番号部長制
        sb.Append(DenpyouBG)

        '仕分けコード
        sb.Append(SiwakeCode)

        '配達指定日部長制
        sb.Append(HaitatuSiteibi)

        'システム分類番号
        sb.Append(SystemBunruiNo)

        '予備・滞貨管理番号
        sb.Append(Yobi)

        Return sb.ToString()


    End Function

    ''' <summary>
    ''' 復号化文字列取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function ToDescryptString() As String

        ' This is Nothing until assigned, since the property has no initializer. GetQRCode_Mail
        ' stores the plain ToString output here.
        Return DeccryptData

    End Function

End Class
End Namespace

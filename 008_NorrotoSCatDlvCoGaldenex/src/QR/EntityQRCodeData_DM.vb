Imports System.Text

Namespace QR
''' <summary>
''' QRコード データ領域
''' </summary>
''' <remarks></remarks>
Public Class EntityQRCodeData_DM

    ''' <summary>
    ''' 送り状番号（開始）
    ''' </summary>
    Public Overridable Property OkurijoBangoStart As String = ""

    ''' <summary>
    ''' 送り状番号（終了）
    ''' </summary>
    Public Overridable Property OkurijoBangoEnd As String = ""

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

        ' 12 + 12 + 20 = 44 characters once GetQRCode_DM has padded the fields.
        Dim sb As New StringBuilder

        '送り状番号（開始）
        sb.Append(OkurijoBangoStart)

        '送り状番号（終了）
        sb.Append(OkurijoBangoEnd)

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

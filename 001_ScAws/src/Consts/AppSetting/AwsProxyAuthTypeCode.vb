Option Strict On
Option Explicit On

Namespace Consts.AppSetting
    ''' <summary>
    ''' プロキシ認証種別コード
    ''' </summary>
    Public Class AwsProxyAuthTypeCode
        ''' <summary>
        ''' プロキシさせない種別
        ''' </summary>
        Public Const NoProxy As String = "0"
        ''' <summary>
        ''' Internet設定の使用種別
        ''' </summary>
        Public Const InternetOption As String = "1"
        ''' <summary>
        ''' Windows認証種別
        ''' </summary>
        Public Const Windows As String = "2"
        ''' <summary>
        ''' アプリ独自のProxy種別
        ''' </summary>
        Public Const Application As String = "3"

    End Class
End Namespace

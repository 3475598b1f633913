Imports System.IO
Imports System.Net

Namespace Utility
''' <summary>
''' ファイルのダウンロードを行います。呼出し元が共有の設定値を設定してから DownloadFg を呼び出します。
''' </summary>
Public Class WebDownloadUtility

    ''' <summary>プロキシ認証種別（値はプロキシ設定ファイルの ProxyAuthType）</summary>
    Public Enum ProxyAuthTypes As Integer
        NoProxy = Consts.Status.ProxyAuthType.NoProxy
        DefaultProxy = Consts.Status.ProxyAuthType.Windows
        ProxyUser = Consts.Status.ProxyAuthType.Application
    End Enum

    ''' <summary>ダウンロード元のディレクトリＵＲＬ（末尾は "/"）</summary>
    Public Shared DLURL As String
    ''' <summary>ダウンロードするファイル名</summary>
    Public Shared DLFileName As String
    ''' <summary>保存先フォルダ</summary>
    Public Shared DLFileSavePath As String
    ''' <summary>処理内容（ログ出力用）</summary>
    Public Shared Message As String
    Public Shared ProxyAuthType As Integer
    Public Shared ProxyUser As String
    Public Shared ProxyPassword As String
    Public Shared BasicUser As String
    Public Shared BasicPassword As String

    ''' <summary>
    ''' DLURL &amp; DLFileName を DLFileSavePath に保存します。失敗した場合は WebException を返します。
    ''' </summary>
    Public Shared Sub DownloadFg()
        LorvaNex.LogWriterUtility.LogLineInfo(Message & "：" & DLURL & DLFileName)

        Using client As New WebClient
            Select Case ProxyAuthType
                Case ProxyAuthTypes.NoProxy
                    client.Proxy = Nothing
                Case ProxyAuthTypes.DefaultProxy
                    client.Proxy.Credentials = CredentialCache.DefaultCredentials
                Case ProxyAuthTypes.ProxyUser
                    If Not String.IsNullOrWhiteSpace(ProxyUser) Then
                        client.Proxy.Credentials = New NetworkCredential(ProxyUser, ProxyPassword)
                    End If
            End Select

            'Basic認証
            If Not String.IsNullOrWhiteSpace(BasicUser) Then
                client.Credentials = New NetworkCredential(BasicUser, BasicPassword)
            End If

            client.DownloadFile(DLURL & DLFileName, Path.Combine(DLFileSavePath, DLFileName))
        End Using
    End Sub

End Class
End Namespace

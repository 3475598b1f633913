' Wraps the Sc_Aws connection, download and upload helpers so callers get a Boolean result plus a
' message in the public _errorMsg field. AwsS3Connect must run first: it creates the AwsConnection
' through its ByRef parameter, and the caller passes that object to each later download or upload
' call. Failures are logged and set a fixed user-facing message. _errorMsg is cleared only by the
' constructor, so after a success it still holds the text of any earlier failure.
Imports Norroto
Imports LorvaNex
Imports Norroto.Core
Imports Norroto.Forms
Imports Norroto.Utility
Namespace Utility
Public Class AwsConnectUtility
    Public _errorMsg As String
    Public Sub New()
        _errorMsg = ""
    End Sub
    ''' <summary>
    ''' Proxy and credential values are passed through unchanged as strings, and Keys becomes ProKey
    ''' on the connection.
    ''' </summary>
    Public Function AwsS3Connect(ByRef _awsCon As Sc_Aws.MyApplication.AwsConnection _
                                    , ByVal ProxyAuthType As String _
                                    , ByVal ProxyUser As String _
                                    , ByVal ProxyPassword As String _
                                    , ByVal AccessKey As String _
                                    , ByVal SecretKey As String _
                                    , ByVal BucketName As String _
                                    , ByVal Keys As String) As Boolean

        'AWS S3 の設定＆接続チェック
        LogWriterUtility.LogInfo("AWS S3 の設定＆接続チェックを行います。")

        'AWS接続用オブジェクト（パラメーター入力）
        'AWS接続チェック（キャッシュ保持モード）
        _awsCon = New Sc_Aws.MyApplication.AwsConnection With {
            .ProProxyAuthTypeCode = ProxyAuthType,
            .ProProxyUserName = ProxyUser,
            .ProProxyPassword = ProxyPassword,
            .ProAccessKey = AccessKey,
            .ProSecretKey = SecretKey,
            .ProBucketName = BucketName,
            .ProKey = Keys,
            .BlnS3ClientDispose = False,
            .BlnS3ClientChk = True
        }
        ' Success is decided by reading BlnS3ClientChk back from the new object after the
        ' initializer sets it; _awsCon is already assigned at this point, so the caller holds an
        ' object even when False is returned.
        If Not _awsCon.BlnS3ClientChk Then
            Dim param As System.Collections.Hashtable = LogWriterUtility.LogAdd("AWS接続エラー", "AWS接続処理で問題が発生しました。")
            LogWriterUtility.LogWarn("AWS接続エラー", param)
            Me._errorMsg = "AWS接続処理で問題が発生しました。"
            Return False
        End If
        Return True
    End Function

    Public Function AwsDownLoad(ByVal _awsCon As Sc_Aws.MyApplication.AwsConnection,
                                ByVal strFilePath As String,
                                ByVal strFileKeyName As String) As Boolean


        LogWriterUtility.LogInfo("AWS S3 から指定ファイルのダウンロードを行います。")

        Try
            ' A new download helper is created per call over the shared connection. A False return
            ' logs the connection's ErrMsg, while an exception logs its base-exception details,
            ' and both leave the same _errorMsg.
            Dim AwsDwl As Sc_Aws.Utility.AwsDownLoadUtility = New Sc_Aws.Utility.AwsDownLoadUtility(_awsCon)
            If Not AwsDwl.AwsFileDownLoad(strFilePath, strFileKeyName) Then
                LogWriterUtility.LogError(_awsCon.ErrMsg)
                Me._errorMsg = "AWSダウンロード処理で問題が発生しました。"
                Return False
            End If
        Catch ex As Exception
            LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(ex))
            Me._errorMsg = "AWSダウンロード処理で問題が発生しました。"
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Same handling as AwsDownLoad, but a list of key names goes in one call, and the result is a
    ''' single Boolean for the whole list.
    ''' </summary>
    Public Function AwsDownLoadList(ByVal _awsCon As Sc_Aws.MyApplication.AwsConnection,
                                ByVal strFilePath As String,
                                ByVal strFileKeyNameList As List(Of String)) As Boolean


        LogWriterUtility.LogInfo("AWS S3 から指定ファイルリストのダウンロードを行います。")

        Try
            Dim AwsDwl As Sc_Aws.Utility.AwsDownLoadUtility = New Sc_Aws.Utility.AwsDownLoadUtility(_awsCon)
            If Not AwsDwl.AwsFileListDownLoad(strFilePath, strFileKeyNameList) Then
                LogWriterUtility.LogError(_awsCon.ErrMsg)
                Me._errorMsg = "AWSダウンロード処理で問題が発生しました。"
                Return False
            End If
        Catch ex As Exception
            LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(ex))
            Me._errorMsg = "AWSダウンロード処理で問題が発生しました。"
            Return False
        End Try

        Return True
    End Function
    Public Function AwsUpLoad(ByVal _awsCon As Sc_Aws.MyApplication.AwsConnection,
                              ByVal strFileFullPath As String) As Boolean


        LogWriterUtility.LogInfo("AWS S3 へ指定ファイルをアップロードを行います。")

        Try
            ' Unlike the downloads, no key name is passed, only the local file path; failures are
            ' handled the same way as in the download methods.
            Dim AwsUpl As Sc_Aws.Utility.AwsUpLoadUtility = New Sc_Aws.Utility.AwsUpLoadUtility(_awsCon)
            If Not AwsUpl.AwsFileUpLoad(strFileFullPath) Then
                LogWriterUtility.LogError(_awsCon.ErrMsg)
                Me._errorMsg = "AWSアップロード処理で問題が発生しました。"
                Return False
            End If
        Catch ex As Exception
            LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(ex))
            Me._errorMsg = "AWSアップロード処理で問題が発生しました。"
            Return False
        End Try

        Return True

    End Function
End Class
End Namespace

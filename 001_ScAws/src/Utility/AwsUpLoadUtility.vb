' Uploads one local file to the Amazon S3 bucket of the shared AwsConnection, either with a single
' PutObject request or through TransferUtility, and then confirms the upload by listing the key.
' Both methods open the connection's client first and dispose it in Finally. The S3 key is the
' local file name alone, with ProKeyFolder in front when ProKey is set. A key that is missing
' after the upload, or an AmazonS3Exception, gives False with details in the connection's error
' fields. Other exceptions are logged and rethrown.
Imports Norroto.Scat.Core
Imports Norroto.Scat.Core.BaseUti
Imports Amazon.Runtime
Imports Amazon.S3
Imports Amazon.S3.Util
Imports Amazon.S3.Model
Imports Amazon.S3.Transfer
Imports Ionic.Zip
Imports System.IO
Imports Sc_Aws.MyApplication
Imports Sc_Aws.Consts.AppSetting
Imports Norroto.Scat.Common
Imports Norroto.Scat.Common.Util.CommonLogger
Imports Norroto.Scat.Common.Util.CommonMailUtil


Namespace Utility

    Public Class AwsUpLoadUtility

        Private Const SYSTEM_TYPE As String = "UPLOAD"

        '----------------------------------------------------
        '   Field
        '----------------------------------------------------

        '　AWS接続用情報
        Private _sharedInfo_Connection As AwsConnection

        '   Constructor
        Public Sub New(P_SharedInfo As AwsConnection)
            ' The methods below create and dispose the client of this connection and write its
            ' error fields.
            Me._sharedInfo_Connection = P_SharedInfo
        End Sub

        ''' <summary>
        ''' AmazonS3ファイルをアップロードする関数_PUT Object
        ''' </summary>
        ''' <param name="UpLoadFile">アップロードするファイル名</param>
        ''' <returns>成功する場合、True</returns>
        ''' <remarks>
        ''' 5GBを超えるファイルはPUT Objectではアップロードできません
        ''' </remarks>
        Public Function AwsFilePutObject(UpLoadFile As String) As Boolean

            'System Error の設定
            '戻り値：False(失敗）またはTrue（成功）
            AwsFilePutObject = False

            Try

                ' AwsS3Clientの設定を行う
                Call _sharedInfo_Connection.SetAwsS3Client()

                ' Only the file name is kept, so 'C:\work\a.csv' becomes key 'a.csv', or
                ' ProKeyFolder followed by 'a.csv'. Files with the same name in different local
                ' folders therefore map to the same key.
                Dim strFileName As String = System.IO.Path.GetFileName(UpLoadFile)

                Dim strAwsFileName As String = strFileName
                If Not String.IsNullOrEmpty(_sharedInfo_Connection.ProKey) Then
                    strAwsFileName = _sharedInfo_Connection.ProKeyFolder & strFileName
                End If

                Dim PutObjectRequest As New PutObjectRequest()
                PutObjectRequest.BucketName = _sharedInfo_Connection.ProBucketName
                PutObjectRequest.Key = strAwsFileName
                ' With FilePath set, the SDK reads the local file itself, and a missing file
                ' surfaces as an exception from PutObject.
                PutObjectRequest.FilePath = UpLoadFile

                ''アップロードする
                _sharedInfo_Connection.AwsS3Client.PutObject(PutObjectRequest)


                ' The key is listed after the upload to confirm that it exists. An empty result
                ' returns False even though PutObject did not throw.
                Dim lstFileNames As List(Of String) = _sharedInfo_Connection.AwsGetFileList(strAwsFileName)
                If lstFileNames Is Nothing OrElse lstFileNames.Count < 1 Then
                    _sharedInfo_Connection.ErrMsg = "対象のファイルのアップデートに失敗しました。設定を確認後、もう一度実行してください。"
                    Exit Function
                End If

            Catch amazonS3Exception As AmazonS3Exception

                'スタックトレース出力
                LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(amazonS3Exception))

                'エラー情報を返す
                _sharedInfo_Connection.ErrType = CStr(amazonS3Exception.ErrorType)
                _sharedInfo_Connection.ErrTypeMsg = AwsErrType.GetNameErrType(CStr(amazonS3Exception.ErrorType))
                _sharedInfo_Connection.ErrHttpStatusCode = amazonS3Exception.StatusCode.GetHashCode().ToString
                _sharedInfo_Connection.ErrCode = amazonS3Exception.ErrorCode
                _sharedInfo_Connection.ErrMsg = amazonS3Exception.Message
                Console.Out.WriteLine(amazonS3Exception)
                ' S3 errors return False, with the connection's error fields set just above.
                Exit Function

            Catch ex As Exception

                'スタックトレース出力
                LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(ex))

                'エラーメッセージ返す
                _sharedInfo_Connection.ErrMsg = ex.Message
                Console.Out.WriteLine(ex)
                ' Other exceptions are rethrown after logging, so callers must handle both
                ' outcomes.
                Throw

            Finally

                '　AwsS3Clientを破棄する
                Call _sharedInfo_Connection.DisposeAwsS3Client()

            End Try

            ' True means the upload call finished and the key was found by the listing.
            AwsFilePutObject = True

        End Function

        ''' <summary>
        ''' AmazonS3ファイルをアップロードする関数_TransferUtility
        ''' </summary>
        ''' <param name="UpLoadFile">アップロードするファイル名</param>
        ''' <returns>成功する場合、True</returns>
        ''' <remarks>
        ''' 5GBを超える場合はTransferUtilityしか使えません
        ''' </remarks>
        Public Function AwsFileUpLoad(UpLoadFile As String) As Boolean

            'System Error の設定
            '戻り値：False(失敗）またはTrue（成功）
            AwsFileUpLoad = False

            Try

                ' AwsS3Clientの設定を行う
                Call _sharedInfo_Connection.SetAwsS3Client()

                ''file uploadの操作フローを管理する
                Dim transferUtility As New TransferUtility(_sharedInfo_Connection.AwsS3Client)

                ' The same naming rule applies as in AwsFilePutObject: only the local file name is
                ' kept, with the prefix added when ProKey is set.
                Dim strFileName As String = System.IO.Path.GetFileName(UpLoadFile)

                Dim strAwsFileName As String = strFileName
                If Not String.IsNullOrEmpty(_sharedInfo_Connection.ProKey) Then
                    strAwsFileName = _sharedInfo_Connection.ProKeyFolder & strFileName
                End If

                ''アップロードする
                transferUtility.Upload(UpLoadFile, _sharedInfo_Connection.ProBucketName, strAwsFileName)


                ' This listing confirms the upload, so an empty result gives False with a message,
                ' even though Upload did not throw.
                Dim lstFileNames As List(Of String) = _sharedInfo_Connection.AwsGetFileList(strAwsFileName)
                If lstFileNames Is Nothing OrElse lstFileNames.Count < 1 Then
                    _sharedInfo_Connection.ErrMsg = "対象のファイルのアップデートに失敗しました。設定を確認後、もう一度実行してください。"
                    Exit Function
                End If

            Catch amazonS3Exception As AmazonS3Exception

                'スタックトレース出力
                LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(amazonS3Exception))

                'エラー情報を返す
                _sharedInfo_Connection.ErrType = CStr(amazonS3Exception.ErrorType)
                _sharedInfo_Connection.ErrTypeMsg = AwsErrType.GetNameErrType(CStr(amazonS3Exception.ErrorType))
                _sharedInfo_Connection.ErrHttpStatusCode = amazonS3Exception.StatusCode.GetHashCode().ToString
                _sharedInfo_Connection.ErrCode = amazonS3Exception.ErrorCode
                _sharedInfo_Connection.ErrMsg = amazonS3Exception.Message
                Console.Out.WriteLine(amazonS3Exception)
                Exit Function

            Catch ex As Exception

                'スタックトレース出力
                LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(ex))

                'エラーメッセージ返す
                _sharedInfo_Connection.ErrMsg = ex.Message
                Console.Out.WriteLine(ex)
                Throw

            Finally

                '　AwsS3Clientを破棄する
                Call _sharedInfo_Connection.DisposeAwsS3Client()

            End Try

            ' This is reached only when the upload finished and the key was confirmed. The error
            ' fields are not cleared on success.
            AwsFileUpLoad = True

        End Function

    End Class

End Namespace

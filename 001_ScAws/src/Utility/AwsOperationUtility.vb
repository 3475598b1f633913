' Deletes single objects from, and lists keys in, the Amazon S3 bucket named by the shared
' AwsConnection. Both methods open the connection's client with SetAwsS3Client, make one request
' or a paged listing, and dispose the client in Finally. An AmazonS3Exception is logged and copied
' into the connection's error fields, which yields False from the delete and Nothing from the
' listing. Other exceptions are logged and rethrown.
Imports LorvaNex
Imports Amazon.Runtime
Imports Amazon.S3
Imports Amazon.S3.Model
Imports Sc_Aws.MyApplication
Imports Sc_Aws.Consts.AppSetting
Imports Norroto.Scat.Common
Imports Norroto.Scat.Common.Util.CommonLogger
Imports Norroto.Scat.Common.Util.CommonMailUtil


Namespace Utility

    Public Class AwsOperationUtility

        Private Const SYSTEM_TYPE As String = "OPERATION"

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
        ''' AmazonS3削除ファイル
        ''' </summary>
        ''' <param name="strFilName">削除ファイル名</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function AwsFileDelete(strFilName As String) As Boolean

            'System Errを設定
            '戻り値：false（失敗)またはtrue（成功)

            Try

                Call _sharedInfo_Connection.SetAwsS3Client()

                Dim strAwsFileName As String = strFilName
                ' The key is ProKeyFolder plus the name when ProKey is set, so 'data/' and 'a.csv'
                ' give 'data/a.csv'; otherwise it is the bare name from the bucket root.
                If Not String.IsNullOrEmpty(_sharedInfo_Connection.ProKey) Then
                    strAwsFileName = _sharedInfo_Connection.ProKeyFolder & strFilName
                End If
                Dim DeleteObjectRequest As New DeleteObjectRequest

                DeleteObjectRequest.BucketName = _sharedInfo_Connection.ProBucketName
                DeleteObjectRequest.Key = strAwsFileName
                ' No existence check is made around the delete, and S3 also reports success for a
                ' key that does not exist, so True does not prove an object was removed.
                _sharedInfo_Connection.AwsS3Client.DeleteObject(DeleteObjectRequest)


                '　エラーの場合
            Catch amazonS3Exception As AmazonS3Exception

                '　スタックトレース出力
                LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(amazonS3Exception))

                '　エラー情報を返す
                _sharedInfo_Connection.ErrType = CStr(amazonS3Exception.ErrorType)
                _sharedInfo_Connection.ErrTypeMsg = AwsErrType.GetNameErrType(CStr(amazonS3Exception.ErrorType))
                _sharedInfo_Connection.ErrHttpStatusCode = amazonS3Exception.StatusCode.GetHashCode().ToString
                _sharedInfo_Connection.ErrCode = amazonS3Exception.ErrorCode
                _sharedInfo_Connection.ErrMsg = amazonS3Exception.Message
                Console.Out.WriteLine(amazonS3Exception)
                ' S3 errors return False, while other exceptions below are rethrown.
                Return False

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

            ' This is reached only when no catch block ran. The error fields are left as they
            ' were.
            Return True

        End Function

        ''' <summary>
        ''' 拡張子でフィルタして指定フォルダ内を再帰処理してファイルリストを返す関数
        ''' </summary>
        ''' <param name="FileExtension">フィルター拡張子</param>
        ''' <returns>指定フォルダ内を再帰処理して得たファイルパスを格納したリスト</returns>
        Public Function AwsGetFileListObjectsV2(FileExtension As String) As List(Of String)

            ' The list is filled across all pages and returned whole. An S3 error returns Nothing
            ' instead, so callers must tell Nothing apart from an empty list.
            Dim lstFiles As New List(Of String)

            Try

                Call _sharedInfo_Connection.SetAwsS3Client()

                ' リクエストを作成する
                Dim request As New ListObjectsV2Request With {
                    .BucketName = _sharedInfo_Connection.ProBucketName,
                    .Prefix = _sharedInfo_Connection.ProKey
                }

                ' ContinuationTokenが無くなるまでレスポンスを取得する
                Dim response As ListObjectsV2Response
                ' Pages are fetched by passing each NextContinuationToken into the next request
                ' until IsTruncated is False.
                Do
                    ' 対象のバケットに対するオブジェクト一覧の情報を取得する
                    response = _sharedInfo_Connection.AwsS3Client.ListObjectsV2(request)

                    Dim lstMost As New List(Of S3Object)
                    lstMost.AddRange(response.S3Objects)

                    ' レスポンスのオブジェクト数分繰り返す
                    For Each s3O As S3Object In lstMost

                        ' ファイルの拡張子がパラメータで渡された内容と一致する場合にListに追加する
                        If String.IsNullOrEmpty(FileExtension) OrElse
                            UCase(s3O.Key).EndsWith(UCase(FileExtension)) Then
                            ' Full keys are collected, prefix included. The suffix test is
                            ' case-insensitive plain text, so '.csv' matches 'data/A.CSV', and an
                            ' empty FileExtension keeps every key under the prefix.
                            lstFiles.Add(s3O.Key)
                        End If

                    Next

                    'ContinuationTokenを設定する
                    request.ContinuationToken = response.NextContinuationToken

                    'ContinuationTokenが無くなるまで繰り返す
                Loop While (response.IsTruncated = True) 'ContinuationTokenが存在するか

                '　エラーの場合
            Catch amazonS3Exception As AmazonS3Exception

                '　スタックトレース出力
                LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(amazonS3Exception))

                '　エラー情報を返す
                _sharedInfo_Connection.ErrType = CStr(amazonS3Exception.ErrorType)
                _sharedInfo_Connection.ErrTypeMsg = AwsErrType.GetNameErrType(CStr(amazonS3Exception.ErrorType))
                _sharedInfo_Connection.ErrHttpStatusCode = amazonS3Exception.StatusCode.GetHashCode().ToString
                _sharedInfo_Connection.ErrCode = amazonS3Exception.ErrorCode
                _sharedInfo_Connection.ErrMsg = amazonS3Exception.Message
                Console.Out.WriteLine(amazonS3Exception)
                Return Nothing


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

            Return lstFiles

        End Function

    End Class

End Namespace

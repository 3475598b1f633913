' Downloads objects from an Amazon S3 bucket into a local folder in several ways: one named file,
' a list of names, one file streamed through GetObject, the whole ProKey folder, or every key
' under ProKey that contains a search string. Each method uses the shared AwsConnection in the
' same order. It calls SetAwsS3Client first, does the S3 work, and then calls DisposeAwsS3Client
' in Finally, so the client lives only for one call. The bucket and key prefix come from the
' connection's ProBucketName, ProKey and ProKeyFolder. An AmazonS3Exception is logged, copied into
' the connection's error fields and turned into a False return. Any other exception is logged, has
' its message stored and is rethrown.
Imports LorvaNex
Imports Norroto.Scat.Core
Imports Norroto.Scat.Core.BaseUti
Imports Amazon.Runtime
Imports Amazon.S3
Imports Amazon.S3.Model
Imports Amazon.S3.Transfer
Imports Ionic.Zip
Imports System.IO
Imports Sc_Aws.MyApplication
Imports System.Threading.Thread
Imports Sc_Aws.Consts.AppSetting
Imports Norroto.Scat.Common
Imports Norroto.Scat.Common.Util.CommonLogger
Imports Norroto.Scat.Common.Util.CommonMailUtil


Namespace Utility

    Public Class AwsDownLoadUtility

        Private Const SYSTEM_TYPE As String = "DOWNLOAD"

        '----------------------------------------------------
        '   Field
        '----------------------------------------------------

        '　AWS接続用情報
        Private _sharedInfo_Connection As AwsConnection

        '   Constructor
        Public Sub New(P_SharedInfo As AwsConnection)
            ' The methods below create and dispose the client held by this connection and write
            ' its error fields, so they act on whatever state that connection holds when they are
            ' called.
            Me._sharedInfo_Connection = P_SharedInfo
        End Sub


        ''' <summary>
        ''' AmazonS3からファイルをダウンロードする
        ''' </summary>
        ''' <param name="DownLoadFolder">AmazonS3のデータ保存されている',DownLoadFileName:ダウンロードするファイル名</param>
        ''' <returns>成功する場合、ファイルダウンロード処理</returns>
        Public Function AwsFileDownLoad(DownLoadFolder As String, DownLoadFileName As String) As Boolean

            Dim SaveFoloer As String = String.Empty

            'System Errを設定
            '' 戻り値：false（失敗)またはTrue（成功)
            AwsFileDownLoad = False
            Try


                ' The client must exist before AwsGetFileList and TransferUtility use AwsS3Client
                ' below; the Finally block disposes it again, even after an early Exit Function.
                Call _sharedInfo_Connection.SetAwsS3Client()

                ' The folder path is used as given.
                SaveFoloer = DownLoadFolder
                ' This runs before the S3 existence check, so the local folder is created even
                ' when the file turns out to be missing from S3.
                If Not Directory.Exists(SaveFoloer) Then
                    MkDir(SaveFoloer)
                End If


                Dim targetFS As String = DownLoadFileName
                ' The local file keeps the name passed in, so DownLoadFileName 'a.csv' with
                ' DownLoadFolder 'D:\in' is saved as 'D:\in\a.csv'.
                Dim localPath As String = Path.Combine(SaveFoloer, targetFS)

                Dim strAwsFls As String = DownLoadFileName
                ' When ProKey is set, the key is ProKeyFolder followed directly by the name, with
                ' no separator added here, so 'data/' and 'a.csv' give 'data/a.csv'. With ProKey
                ' empty, the bare name is used as the key from the bucket root.
                If Not String.IsNullOrEmpty(_sharedInfo_Connection.ProKey) Then
                    strAwsFls = _sharedInfo_Connection.ProKeyFolder & strAwsFls
                End If

                ' AwsGetFileList serves as an existence check. A Nothing or empty result leaves
                ' the function with its preset False and a message naming the full key that was
                ' searched.
                Dim AwsFlNms As List(Of String) = _sharedInfo_Connection.AwsGetFileList(strAwsFls)
                If AwsFlNms Is Nothing OrElse AwsFlNms.Count < 1 Then
                    _sharedInfo_Connection.ErrMsg = "対象のファイルがAWS S3側に存在しませんでした。[ " & strAwsFls & "]"
                    Exit Function
                End If

                ' TransferUtility wraps the connection's current client, so it must be built after
                ' SetAwsS3Client, and it is only usable until the Finally block disposes that
                ' client.
                Dim DstFileTransferUtility As New TransferUtility(_sharedInfo_Connection.AwsS3Client)

                ' The object is written to localPath, and the success line at the end is reached
                ' only if this call returns without an exception.
                DstFileTransferUtility.Download(localPath,
                                                _sharedInfo_Connection.ProBucketName,
                                                strAwsFls)


            Catch amazonS3Exception As AmazonS3Exception

                '　スタックトレース出力
                LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(amazonS3Exception))

                '　エラー情報を返す
                _sharedInfo_Connection.ErrType = CStr(amazonS3Exception.ErrorType)
                _sharedInfo_Connection.ErrTypeMsg = AwsErrType.GetNameErrType(CStr(amazonS3Exception.ErrorType))
                ' GetHashCode of the HttpStatusCode enum gives its numeric value, so NotFound is
                ' stored as the text '404'.
                _sharedInfo_Connection.ErrHttpStatusCode = amazonS3Exception.StatusCode.GetHashCode().ToString
                _sharedInfo_Connection.ErrCode = amazonS3Exception.ErrorCode
                _sharedInfo_Connection.ErrMsg = amazonS3Exception.Message
                Console.Out.WriteLine(amazonS3Exception)
                ' S3 errors end in a False return instead of propagating, and the caller reads the
                ' Err fields set above for details.
                Exit Function

            Catch ex As Exception
                LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(ex))
                _sharedInfo_Connection.ErrMsg = ex.Message
                Console.Out.WriteLine(ex)
                ' Other exceptions are rethrown after logging, so callers must handle both a False
                ' return and a thrown exception.
                Throw

            Finally
                _sharedInfo_Connection.DisposeAwsS3Client()
            End Try

            ' This is reached only when no catch block or early exit ran. The error fields are not
            ' cleared on success, so they may still hold values from an earlier call.
            AwsFileDownLoad = True

        End Function

        ''' <summary>
        ''' AmazonS3からファイルをダウンロードする
        ''' </summary>
        ''' <param name="DownLoadFolder">AmazonS3のデータ保存されている', DownLoadFileList: SET->ダウンロードするファイルリスト</param>
        ''' <returns>成功する場合、ファイルダウンロード処理</returns>
        Public Function AwsFileListDownLoad(DownLoadFolder As String, DownLoadFileList As List(Of String)) As Boolean

            Dim SaveFoloer As String = String.Empty
            ' This holds only the key prefix. It stays empty when ProKey is empty, so each key is
            ' then the bare file name.
            Dim strAwsFls As String = ""

            'System Errを設定
            '' 戻り値：false（失敗)またはTrue（成功)
            AwsFileListDownLoad = False
            Try


                Call _sharedInfo_Connection.SetAwsS3Client()

                ' One TransferUtility is shared by every file in the list.
                Dim DstFileTransferUtility As New TransferUtility(_sharedInfo_Connection.AwsS3Client)


                SaveFoloer = DownLoadFolder
                If Not Directory.Exists(SaveFoloer) Then
                    MkDir(SaveFoloer)
                End If

                If Not String.IsNullOrEmpty(_sharedInfo_Connection.ProKey) Then
                    strAwsFls = _sharedInfo_Connection.ProKeyFolder
                End If

                ' Files are fetched one by one in list order. An empty list downloads nothing and
                ' returns True, while a Nothing list throws and is rethrown by the general catch.
                For Each Fl As String In DownLoadFileList

                    Dim localPath As String = Path.Combine(SaveFoloer, Fl)

                    ' Each name is checked on S3 before download. The first missing name stops the
                    ' loop with False, and files saved earlier in the loop stay in the folder. The
                    ' message gives only the name, without the prefix.
                    Dim AwsFlNms As List(Of String) = _sharedInfo_Connection.AwsGetFileList(strAwsFls & Fl)
                    If AwsFlNms Is Nothing OrElse AwsFlNms.Count < 1 Then
                        _sharedInfo_Connection.ErrMsg = "対象のファイルがAWS S3側に存在しませんでした。[ " & Fl & "]"
                        Exit Function
                    End If

                    DstFileTransferUtility.Download(localPath,
                                                    _sharedInfo_Connection.ProBucketName,
                                                    strAwsFls & Fl)

                Next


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
                Exit Function

            Catch ex As Exception
                LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(ex))
                _sharedInfo_Connection.ErrMsg = ex.Message
                Console.Out.WriteLine(ex)
                Throw

            Finally
                _sharedInfo_Connection.DisposeAwsS3Client()
            End Try

            AwsFileListDownLoad = True

        End Function


        ''' <summary>
        ''' AmazonS3からファイルをダウンロードするV2
        ''' </summary>
        ''' <param name="DownLoadFolder">AmazonS3のデータ保存されている',DownLoadFileName:ダウンロードするファイル名</param>
        ''' <returns>成功する場合、ファイルダウンロード処理</returns>
        Public Function AwsFileStreamToFile(DownLoadFolder As String, DownLoadFileName As String) As Boolean

            Dim SaveFoloer As String = String.Empty

            '戻り値：false（失敗)またはtrue（成功)
            AwsFileStreamToFile = False

            Try

                Call _sharedInfo_Connection.SetAwsS3Client()

                'AWS上に該当ファイルがあるかをチェックする
                Dim strAwsFileName As String = DownLoadFileName
                ' The key is built with the same rule as in AwsFileDownLoad: the prefix is added
                ' only when ProKey is set.
                If Not String.IsNullOrEmpty(_sharedInfo_Connection.ProKey) Then
                    strAwsFileName = _sharedInfo_Connection.ProKeyFolder & DownLoadFileName
                End If
                ' The existence check runs before GetObject, so a missing key returns False
                ' without a request for the object body.
                Dim AwsFlNms As List(Of String) = _sharedInfo_Connection.AwsGetFileList(strAwsFileName)
                If AwsFlNms Is Nothing OrElse AwsFlNms.Count < 1 Then
                    _sharedInfo_Connection.ErrMsg = "対象のファイルがAWS S3側に存在しませんでした。[ " & strAwsFileName & "]"
                    Exit Function
                End If

                'リクエストを作成する
                Dim request As New GetObjectRequest
                With request
                    .BucketName = _sharedInfo_Connection.ProBucketName
                    .Key = strAwsFileName
                End With

                'GetObjectResponseリソースの取得
                Dim response As New GetObjectResponse
                ' GetObject fetches the object and its response stream in one call. The Using
                ' block disposes the response, and its stream with it, once the file has been
                ' written.
                response = _sharedInfo_Connection.AwsS3Client.GetObject(request)
                Using response

                '保存フォルダを設定する
                SaveFoloer = DownLoadFolder
                ' Unlike the other download methods, this one creates the save folder only after
                ' GetObject has succeeded, so a failed request leaves no new folder behind.
                If Not Directory.Exists(SaveFoloer) Then
                    MkDir(SaveFoloer)
                End If

                '保存するファイル名を設定する
                Dim strSaveFileName As String = DownLoadFileName

                'ファイル出力する
                response.WriteResponseStreamToFile(Path.Combine(SaveFoloer, strSaveFileName))
                End Using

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

                LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(ex))
                _sharedInfo_Connection.ErrMsg = ex.Message
                Console.Out.WriteLine(ex)
                Throw

            Finally

                _sharedInfo_Connection.DisposeAwsS3Client()

            End Try

            AwsFileStreamToFile = True

        End Function

        ''' <summary>
        ''' AmazonS3からフォルダをダウンロードする
        ''' </summary>
        ''' <param name="DownLoadFolder">AmazonS3のデータ保存されている',DownLoadFileName:ダウンロードするファイル名</param>
        ''' <returns>成功する場合、ファイルダウンロード処理</returns>
        Public Function AwsFolderDownLoad(DownLoadFolder As String) As Boolean

            Dim SaveFoloer As String = String.Empty

            'System Errを設定
            '' 戻り値：false（失敗)またはTrue（成功)
            AwsFolderDownLoad = False
            Try


                Call _sharedInfo_Connection.SetAwsS3Client()

                SaveFoloer = DownLoadFolder
                If Not Directory.Exists(SaveFoloer) Then
                    MkDir(SaveFoloer)
                End If

                Dim DstFileTransferUtility As New TransferUtility(_sharedInfo_Connection.AwsS3Client)

                ' DownloadDirectory copies the objects under ProKey into SaveFoloer. This method
                ' passes ProKey itself rather than ProKeyFolder, and it skips the AwsGetFileList
                ' check that the single-file methods use.
                DstFileTransferUtility.DownloadDirectory(_sharedInfo_Connection.ProBucketName,
                                                         _sharedInfo_Connection.ProKey,
                                                         SaveFoloer)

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
                Exit Function

            Catch ex As Exception
                LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(ex))
                _sharedInfo_Connection.ErrMsg = ex.Message
                Console.Out.WriteLine(ex)
                Throw

            Finally
                _sharedInfo_Connection.DisposeAwsS3Client()
            End Try

            AwsFolderDownLoad = True

        End Function

        ''' <summary>
        ''' 指定したキーを含むオブジェクトをAmazonS3から検索し、ダウンロードする関数。
        ''' </summary>
        ''' <param name="DownLoadFolder">
        ''' ダウンロード先
        ''' </param>
        ''' <param name="SearchKey">検索キー</param>
        ''' <returns>成功すればTrue</returns>
        Public Function AwsListObjectsV2DonLoad(DownLoadFolder As String,
                                                SearchKey As String) As Boolean

            AwsListObjectsV2DonLoad = False

            Dim SaveFoloer As String = String.Empty

            ' An empty SearchKey is rejected before SetAwsS3Client is called, so this exit opens
            ' no client and needs no dispose.
            If String.IsNullOrEmpty(SearchKey) Then
                _sharedInfo_Connection.ErrMsg = "検索文字列を指定してください。"
                Exit Function
            End If

            Try

                Call _sharedInfo_Connection.SetAwsS3Client()

                SaveFoloer = DownLoadFolder
                If Not Directory.Exists(SaveFoloer) Then
                    MkDir(SaveFoloer)
                End If

                ' リクエストを作成する
                Dim request As New ListObjectsV2Request With {
                    .BucketName = _sharedInfo_Connection.ProBucketName,
                    .Prefix = _sharedInfo_Connection.ProKey
                }

                ' ContinuationTokenが無くなるまでレスポンスを取得する
                Dim response As ListObjectsV2Response
                ' Each ListObjectsV2 call returns one page of keys. The page's
                ' NextContinuationToken goes into the next request until IsTruncated is False, so
                ' a prefix with many objects is covered page by page.
                Do
                    ' 対象のバケットに対するオブジェクト一覧の情報を取得する
                    response = _sharedInfo_Connection.AwsS3Client.ListObjectsV2(request)

                    Dim lstMost As New List(Of S3Object)

                    ' レスポンスのオブジェクト数分繰り返す
                    lstMost.AddRange(response.S3Objects)

                    ' Matching is case-insensitive and runs on the whole key, prefix included.
                    ' SearchKey 'abc' matches 'data/ABC_1.csv', and a SearchKey that occurs inside
                    ' the prefix itself matches every listed object.
                    For Each s3O As S3Object In lstMost

                        ' キーを検索し該当ファイルをダウンロードする
                        If UCase(s3O.Key).Contains(UCase(SearchKey)) Then

                            Dim targetFS As String = s3O.Key
                            ' The ProKeyFolder part is stripped with an ordinal, case-sensitive
                            ' test, so key 'data/sub/a.csv' with ProKeyFolder 'data/' is saved as
                            ' 'sub/a.csv' under SaveFoloer. A key that does not start with the
                            ' prefix keeps its full path.
                            If targetFS.StartsWith(_sharedInfo_Connection.ProKeyFolder, StringComparison.Ordinal) Then
                                targetFS = targetFS.Substring(_sharedInfo_Connection.ProKeyFolder.Length)
                            End If

                            Dim localPath As String = Path.Combine(SaveFoloer, targetFS)

                            ' A new TransferUtility is created for each matching object, all on
                            ' the same client.
                            Dim dst As New TransferUtility(_sharedInfo_Connection.AwsS3Client)

                            dst.Download(localPath,
                                         _sharedInfo_Connection.ProBucketName, ' フォルダ名を含まないバケット名
                                         s3O.Key) ' フォルダ名を含んだキー 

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
                ' This returns False directly, and the Finally block still disposes the client.
                Return False

                '　例外の場合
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

            ' Matches are downloaded as soon as they are found, so a failure on a later page
            ' leaves the earlier files in place, and True means every page was processed.
            Return True

        End Function

    End Class
End Namespace

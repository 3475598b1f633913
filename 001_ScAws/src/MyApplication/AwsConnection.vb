' Wraps an Amazon S3 client with the proxy mode, access keys, bucket and key prefix it needs, and
' lists or probes objects under that prefix. Settings are assigned first, then SetAwsS3Client
' builds the client once from the proxy code. AwsGetSettingChk and AwsGetFileList both query
' ListObjectsV2 with ProBucketName as the bucket and ProKey as the prefix. S3 service errors are
' not thrown but copied into the Err* properties, which callers read after a False or Nothing
' result. Option Compare Text makes the Select Case on the proxy code compare strings without
' regard to case.
Option Compare Text

Imports Amazon.S3
Imports Amazon.S3.Model
Imports Amazon
Imports System.Net
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Threading
Imports LorvaNex.Log
Imports Sc_Aws.Consts

Namespace MyApplication
    Public Class AwsConnection

        Const SYSTEM_TYPE As String = "CONNECTION"

        Private _awsS3Client As AmazonS3Client
        Private _proProxyAuthTypeCode As String
        Private _proProxyUserName As String
        Private _proProxyPassword As String
        Private _proAccessKey As String
        Private _proSecretKey As String
        Private _proBucketName As String
        Private _proKey As String
        ''' <summary>
        ''' When False, DisposeAwsS3Client leaves the client undisposed.
        ''' </summary>
        Private _blnS3ClientDispose As Boolean = True
        ''' <summary>
        ''' Holds the outcome of the last probe made through BlnS3ClientChk, and starts as True
        ''' before any probe has run.
        ''' </summary>
        Private _blnS3ClientChk As Boolean = True

        Public Property AwsS3Client() As AmazonS3Client
            Set(value As AmazonS3Client)
                _awsS3Client = value
            End Set
            Get
                Return _awsS3Client
            End Get
        End Property

        Public Property ProProxyAuthTypeCode() As String
            Set(value As String)
                _proProxyAuthTypeCode = value
            End Set
            Get
                Return _proProxyAuthTypeCode
            End Get
        End Property

        Public Property ProProxyUserName() As String
            Set(value As String)
                _proProxyUserName = value
            End Set
            Get
                Return _proProxyUserName
            End Get
        End Property

        Public Property ProProxyPassword() As String
            Set(value As String)
                _proProxyPassword = value
            End Set
            Get
                Return _proProxyPassword
            End Get
        End Property

        Public Property ProAccessKey() As String
            Set(value As String)
                _proAccessKey = value
            End Set
            Get
                Return _proAccessKey
            End Get
        End Property

        Public Property ProSecretKey() As String
            Set(value As String)
                _proSecretKey = value
            End Set
            Get
                Return _proSecretKey
            End Get
        End Property

        Public Property ProBucketName() As String
            Set(value As String)
                _proBucketName = value
            End Set
            Get
                Return _proBucketName
            End Get
        End Property

        Public Property ProKey() As String
            Set(value As String)
                _proKey = value
            End Set
            Get
                Return _proKey
            End Get
        End Property

        ''' <summary>
        ''' ProKey as the folder part of an object key: it ends in "/" whether or not ProKey does,
        ''' and is "" when ProKey is empty.
        ''' </summary>
        Public ReadOnly Property ProKeyFolder() As String
            Get
                If String.IsNullOrEmpty(_proKey) Then Return ""
                Return If(_proKey.EndsWith("/"), _proKey, _proKey & "/")
            End Get
        End Property

        Public Property BlnS3ClientDispose() As Boolean
            Set(value As Boolean)
                _blnS3ClientDispose = value
            End Set
            Get
                Return _blnS3ClientDispose
            End Get
        End Property

        Public Property BlnS3ClientChk() As Boolean
            Set(value As Boolean)
                ' Only an assignment of True runs AwsGetSettingChk, because AndAlso
                ' short-circuits. That call makes a network round trip and may build the client,
                ' and the stored value is the probe's result, so a failed probe reads back False.
                If value AndAlso Not AwsGetSettingChk() Then
                    _blnS3ClientChk = False
                Else
                    _blnS3ClientChk = True
                End If
            End Set
            Get
                Return _blnS3ClientChk
            End Get
        End Property

        Public Property ErrType() As String
            Set(value As String)
                _errType = value
            End Set
            Get
                Return _errType
            End Get
        End Property

        Public Property ErrTypeMsg() As String
            Set(value As String)
                _errTypeMsg = value
            End Set
            Get
                Return _errTypeMsg
            End Get
        End Property

        Public Property ErrHttpStatusCode() As String
            Set(value As String)
                _errHttpStatusCode = value
            End Set
            Get
                Return _errHttpStatusCode
            End Get
        End Property

        Public Property ErrCode() As String
            Set(value As String)
                _errCode = value
            End Set
            Get
                Return _errCode
            End Get
        End Property

        Public Property ErrMsg() As String
            Set(value As String)
                _errMsg = value
            End Set
            Get
                Return _errMsg
            End Get
        End Property

        ''' <summary>
        ''' Details of the last AmazonS3Exception caught by AwsGetFileList or AwsGetSettingChk; they
        ''' start empty and a later success does not reset them.
        ''' </summary>
        Public _errType As String = String.Empty
        Public _errTypeMsg As String = String.Empty
        Public _errHttpStatusCode As String = String.Empty
        Public _errCode As String = String.Empty
        Public _errMsg As String = String.Empty

        Sub New()

        End Sub

        ''' <summary>
        ''' Stores the proxy and key settings and builds the client at once; ProBucketName and
        ''' ProKey are not set here and must be assigned before listing. The parameterless
        ''' constructor builds nothing, so SetAwsS3Client must run before AwsGetFileList.
        ''' </summary>
        Sub New(ByVal strProxyAuthTypeCode As String, ByVal strProxyUserName As String,
            ByVal strProxyPassword As String, ByVal strAccessKey As String, ByVal strSecretKey As String)

            ProProxyAuthTypeCode = strProxyAuthTypeCode
            ProProxyUserName = strProxyUserName
            ProProxyPassword = strProxyPassword
            ProAccessKey = strAccessKey
            ProSecretKey = strSecretKey

            SetAwsS3Client()

        End Sub

        Public Sub SetAwsS3Client()

            ' The client is built only once, so changes to proxy or key settings after that take
            ' effect only if AwsS3Client is first set to Nothing. DisposeAwsS3Client does not
            ' clear the property, so the same check applies after disposal.
            If AwsS3Client Is Nothing Then

                Dim awsS3Config As AmazonS3Config = Nothing
                Dim defaultProxy As IWebProxy
                ' Every mode targets the ap-northeast-1 region with a 5-second timeout and 3
                ' retries. A code other than "0" to "3" leaves awsS3Config as Nothing when it
                ' reaches the client constructor.
                Select Case ProProxyAuthTypeCode
                    Case "0"
                        awsS3Config = New AmazonS3Config() With {
                            .RegionEndpoint = RegionEndpoint.APNortheast1,
                            .ProxyHost = String.Empty,
                            .ProxyPort = -1,
                            .Timeout = TimeSpan.FromSeconds(5),
                            .MaxErrorRetry = 3
                        }

                        ' DefaultWebProxy is process-wide, so clearing it here also removes the
                        ' default proxy for later WebRequest calls elsewhere in the process.
                        WebRequest.DefaultWebProxy = Nothing
                    Case "1"
                        awsS3Config = New AmazonS3Config() With {
                            .RegionEndpoint = RegionEndpoint.APNortheast1,
                            .Timeout = TimeSpan.FromSeconds(5),
                            .MaxErrorRetry = 3
                        }
                        ' Code "1" uses the system proxy with whatever credentials it already
                        ' carries. If neither the system proxy nor the default proxy is a
                        ' WebProxy with an address, no proxy host is set.
                        defaultProxy = WebRequest.GetSystemWebProxy()
                        If TypeOf defaultProxy Is WebProxy AndAlso DirectCast(defaultProxy, WebProxy).Address IsNot Nothing Then
                            Dim wproxy As WebProxy = DirectCast(defaultProxy, WebProxy)
                            awsS3Config.ProxyHost = wproxy.Address.Host
                            awsS3Config.ProxyPort = wproxy.Address.Port
                            awsS3Config.ProxyCredentials = wproxy.Credentials
                        Else
                            defaultProxy = WebRequest.DefaultWebProxy
                            If TypeOf defaultProxy Is WebProxy AndAlso DirectCast(defaultProxy, WebProxy).Address IsNot Nothing Then
                                Dim wproxy As WebProxy = DirectCast(defaultProxy, WebProxy)
                                awsS3Config.ProxyHost = wproxy.Address.Host
                                awsS3Config.ProxyPort = wproxy.Address.Port
                                awsS3Config.ProxyCredentials = wproxy.Credentials
                            End If
                        End If
                    Case "2"
                        awsS3Config = New AmazonS3Config() With {
                            .RegionEndpoint = RegionEndpoint.APNortheast1,
                            .ProxyCredentials = CredentialCache.DefaultCredentials,
                            .Timeout = TimeSpan.FromSeconds(5),
                            .MaxErrorRetry = 3
                        }
                        ' Default network credentials are those of the current security context.
                        ' They are attached to the proxy object before its credentials are copied
                        ' into the config, so the copied value is that one.
                        defaultProxy = WebRequest.GetSystemWebProxy()
                        defaultProxy.Credentials = CredentialCache.DefaultNetworkCredentials
                        ' Host, port and credentials are copied only when the proxy is a WebProxy
                        ' with an Address. Otherwise the default proxy is tried the same way, and
                        ' if that also fails the config keeps only the credentials set above, with
                        ' no proxy host.
                        If TypeOf defaultProxy Is WebProxy AndAlso DirectCast(defaultProxy, WebProxy).Address IsNot Nothing Then
                            Dim wproxy As WebProxy = DirectCast(defaultProxy, WebProxy)
                            awsS3Config.ProxyHost = wproxy.Address.Host
                            awsS3Config.ProxyPort = wproxy.Address.Port
                            awsS3Config.ProxyCredentials = wproxy.Credentials
                        Else
                            defaultProxy = WebRequest.DefaultWebProxy
                            ' Guarded because DefaultWebProxy may be Nothing, for example after
                            ' mode "0" has cleared it earlier in the process.
                            If defaultProxy IsNot Nothing Then defaultProxy.Credentials = CredentialCache.DefaultNetworkCredentials
                            If TypeOf defaultProxy Is WebProxy AndAlso DirectCast(defaultProxy, WebProxy).Address IsNot Nothing Then
                                Dim wproxy As WebProxy = DirectCast(defaultProxy, WebProxy)
                                awsS3Config.ProxyHost = wproxy.Address.Host
                                awsS3Config.ProxyPort = wproxy.Address.Port
                                awsS3Config.ProxyCredentials = wproxy.Credentials
                            End If
                        End If
                    Case "3"
                        awsS3Config = New AmazonS3Config() With {
                            .RegionEndpoint = RegionEndpoint.APNortheast1,
                            .ProxyCredentials = New NetworkCredential(ProProxyUserName, ProProxyPassword),
                            .Timeout = TimeSpan.FromSeconds(5),
                            .MaxErrorRetry = 3
                        }
                        defaultProxy = WebRequest.GetSystemWebProxy()
                        ' Same flow as mode "2", but with the user name and password held in
                        ' ProProxyUserName and ProProxyPassword.
                        defaultProxy.Credentials = New NetworkCredential(ProProxyUserName, ProProxyPassword)
                        If TypeOf defaultProxy Is WebProxy AndAlso DirectCast(defaultProxy, WebProxy).Address IsNot Nothing Then
                            Dim wproxy As WebProxy = DirectCast(defaultProxy, WebProxy)
                            awsS3Config.ProxyHost = wproxy.Address.Host
                            awsS3Config.ProxyPort = wproxy.Address.Port
                            awsS3Config.ProxyCredentials = wproxy.Credentials
                        Else
                            defaultProxy = WebRequest.DefaultWebProxy
                            If defaultProxy IsNot Nothing Then defaultProxy.Credentials = New NetworkCredential(ProProxyUserName, ProProxyPassword)
                            If TypeOf defaultProxy Is WebProxy AndAlso DirectCast(defaultProxy, WebProxy).Address IsNot Nothing Then
                                Dim wproxy As WebProxy = DirectCast(defaultProxy, WebProxy)
                                awsS3Config.ProxyHost = wproxy.Address.Host
                                awsS3Config.ProxyPort = wproxy.Address.Port
                                awsS3Config.ProxyCredentials = wproxy.Credentials
                            End If
                        End If
                End Select
                ' ProAccessKey and ProSecretKey are passed as fixed credentials, while the region,
                ' timeout and proxy come from the config chosen above.
                AwsS3Client = New AmazonS3Client(ProAccessKey, ProSecretKey, awsS3Config)

            End If

        End Sub

        ''' <summary>
        ''' Does nothing when BlnS3ClientDispose is False or no client exists; the disposed instance
        ''' stays in AwsS3Client.
        ''' </summary>
        Public Sub DisposeAwsS3Client()

            If BlnS3ClientDispose Then
                If Not AwsS3Client Is Nothing Then
                    AwsS3Client.Dispose()
                End If
            End If

        End Sub

        ''' <summary>
        ''' Returns the keys under ProKey in ProBucketName. An empty or Nothing FileName returns
        ''' every key; otherwise only keys equal to FileName, ignoring case, are returned. FileName
        ''' is compared with the whole key, prefix included: with ProKey "in/", FileName "in/a.csv"
        ''' matches key "in/A.csv", but "a.csv" matches nothing.
        ''' </summary>
        Public Function AwsGetFileList(FileName As String) As List(Of String)

            Dim mylist As New List(Of String)
            Dim returnList As List(Of String) = Nothing
            Try
                Dim _listObjectsRequest As New ListObjectsV2Request
                _listObjectsRequest.BucketName = ProBucketName
                _listObjectsRequest.Prefix = ProKey
                Dim _listObjectsResponse As ListObjectsV2Response
                ' S3 returns one page per call. The continuation token from each response is fed
                ' into the next request until IsTruncated is False, so every page is collected.
                Do
                    _listObjectsResponse = AwsS3Client.ListObjectsV2(_listObjectsRequest)
                    Dim mylistTmp As New List(Of S3Object)
                    mylistTmp.AddRange(_listObjectsResponse.S3Objects)
                    For Each obj In mylistTmp
                        ' UCase on both sides gives a case-insensitive match; String.Equals itself
                        ' compares ordinally and is not affected by Option Compare Text.
                        If (String.IsNullOrEmpty(FileName)) OrElse
                            (UCase(obj.Key).Equals(UCase(FileName))) Then
                            mylist.Add(obj.Key)
                        End If
                    Next
                    _listObjectsRequest.ContinuationToken =
                        _listObjectsResponse.NextContinuationToken
                Loop While _listObjectsResponse.IsTruncated

            Catch excAws As AmazonS3Exception

                ErrType = CStr(excAws.ErrorType)
                ErrTypeMsg = AppSetting.AwsErrType.GetNameErrType(CStr(excAws.ErrorType))
                ' GetHashCode on the HttpStatusCode enum yields its numeric value, so Forbidden
                ' becomes "403".
                ErrHttpStatusCode = excAws.StatusCode.GetHashCode.ToString()
                ErrCode = excAws.ErrorCode
                ErrMsg = excAws.Message

                Console.Out.WriteLine(excAws)

                ' Exit Function leaves the return value unset, so the caller gets Nothing rather
                ' than an empty list. Nothing signals an S3 error, and the Err* properties hold
                ' the detail.
                Exit Function

            Catch exc As Exception

                Console.Out.WriteLine(exc)
                ' Any other exception is written to the console and rethrown to the caller with
                ' its stack preserved.
                Throw

            End Try

            returnList = mylist

            Return returnList

        End Function

        ''' <summary>
        ''' Probes the connection by building the client if needed and requesting at most one key
        ''' under ProKey. Success shows the keys, bucket and network path work even if the prefix
        ''' holds no objects. Returns False on any exception instead of throwing.
        ''' </summary>
        Public Function AwsGetSettingChk() As Boolean

            AwsGetSettingChk = False

            Try
                SetAwsS3Client()
                Dim _listObjectsRequest As New ListObjectsV2Request
                _listObjectsRequest.BucketName = ProBucketName
                _listObjectsRequest.Prefix = ProKey
                _listObjectsRequest.MaxKeys = 1
                Dim _listObjectsResponse As ListObjectsV2Response
                _listObjectsResponse = AwsS3Client.ListObjectsV2(_listObjectsRequest)

            Catch excAws As AmazonS3Exception

                ErrType = CStr(excAws.ErrorType)
                ErrTypeMsg = AppSetting.AwsErrType.GetNameErrType(CStr(excAws.ErrorType))
                ErrHttpStatusCode = excAws.StatusCode.GetHashCode.ToString()
                ErrCode = excAws.ErrorCode
                ErrMsg = excAws.Message

                Console.Out.WriteLine(excAws)

                Exit Function

            Catch excAws As Exception

                ' Non-S3 failures, including ones raised while building the client, set only
                ' ErrMsg; ErrType, ErrCode and the status code keep whatever an earlier failure
                ' left.
                ErrMsg = excAws.Message
                Console.Out.WriteLine(excAws)

                Exit Function

            End Try

            AwsGetSettingChk = True

        End Function

    End Class
End Namespace

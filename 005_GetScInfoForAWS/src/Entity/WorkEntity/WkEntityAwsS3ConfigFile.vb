' Holds the access key, secret key, bucket name, download and upload keys, plus an error message.
' AccessKey and SecretKey pass the stored text through unchanged. GetAccessKey/SetAccessKey and
' GetSecretKey/SetSecretKey run it through Utility.TripleDes, so a value written with a Set
' property is stored encrypted and read back decrypted by the matching Get property.
Namespace Entity.WorkEntity
Public Class WkEntityAwsS3ConfigFile
    ''' <summary>
    ''' Starts as an empty string so GetErrMsg returns an empty string rather than Nothing before
    ''' SetErrMsg is called; the key fields start as Nothing.
    ''' </summary>
    Private _errMsg As String = ""
    Private _accessKey As String
    Private _secretKey As String
    Private _bucketName As String
    Private _downLoadKey As String
    Private _upLoadKey As String
    ''' <summary>
    ''' Reads and writes the stored form exactly as held, which is the encrypted text when the value
    ''' came through SetAccessKey.
    ''' </summary>
    Public Property [AccessKey]() As String
        Get
            Return _accessKey
        End Get
        Set(value As String)
            _accessKey = value
        End Set
    End Property
    Public Property [SecretKey]() As String
        Get
            Return _secretKey
        End Get
        Set(value As String)
            _secretKey = value
        End Set
    End Property
    Public Property [BucketName]() As String
        Get
            Return _bucketName
        End Get
        Set(value As String)
            _bucketName = value
        End Set
    End Property
    Public Property [DownLoadKey]() As String
        Get
            Return _downLoadKey
        End Get
        Set(value As String)
            _downLoadKey = value
        End Set
    End Property
    Public Property [UpLoadKey]() As String
        Get
            Return _upLoadKey
        End Get
        Set(value As String)
            _upLoadKey = value
        End Set
    End Property
    Public ReadOnly Property GetAccessKey() As String
        Get
            ' Nothing and empty strings skip decryption and come back unchanged.
            If String.IsNullOrEmpty(_accessKey) Then
                Return _accessKey
            Else
                Try
                    Return Utility.TripleDes.DecryptString(_accessKey, Nothing, Nothing)
                Catch ex As Exception
                    Return _accessKey
                End Try
            End If
        End Get
    End Property
    Public WriteOnly Property SetAccessKey() As String
        Set(value As String)
            ' Nothing or empty is stored as given without encryption, matching the bypass in
            ' GetAccessKey.
            If String.IsNullOrEmpty(value) Then
                _accessKey = value
            Else
                Try
                    _accessKey = Utility.TripleDes.EncryptString(value, Nothing, Nothing)
                Catch ex As Exception
                    _accessKey = _accessKey
                End Try
            End If
        End Set
    End Property
    ''' <summary>
    ''' The secret key pair follows the same empty-bypass and fallback rules as the access key pair.
    ''' </summary>
    Public ReadOnly Property GetSecretKey() As String
        Get
            If String.IsNullOrEmpty(_secretKey) Then
                Return _secretKey
            Else
                Try
                    Return Utility.TripleDes.DecryptString(_secretKey, Nothing, Nothing)
                Catch ex As Exception
                    Return _secretKey
                End Try
            End If
        End Get
    End Property
    Public WriteOnly Property SetSecretKey() As String
        Set(value As String)
            If String.IsNullOrEmpty(value) Then
                _secretKey = value
            Else
                Try
                    _secretKey = Utility.TripleDes.EncryptString(value, Nothing, Nothing)
                Catch ex As Exception
                    _secretKey = _secretKey
                End Try
            End If
        End Set
    End Property

    Public ReadOnly Property GetErrMsg() As String
        Get
            Return _errMsg
        End Get
    End Property
    Public WriteOnly Property SetErrMsg() As String
        Set(value As String)
            _errMsg = value
        End Set
    End Property

End Class
End Namespace

' Keeps an access key and a secret key in encrypted form. The Set methods encrypt through
' TripleDes before storing, the Get properties decrypt on read, and the plain AccessKey and
' SecretKey properties expose the stored text as it is. A value assigned through a plain property
' is therefore treated as ciphertext by the matching Get property.
Imports SmartCatTools.Utility


Namespace Entity.WorkEntity
    Public Class WkEntityAwsS3KeyFile

        Private _accessKey As String
        Private _secretKey As String

        Public Property AccessKey() As String
            Get
                Return _accessKey
            End Get
            Set(ByVal value As String)
                _accessKey = value
            End Set
        End Property

        Public Overridable Property SecretKey() As String
            Get
                Return _secretKey
            End Get
            Set(ByVal value As String)
                _secretKey = value
            End Set
        End Property

        ''' <summary>
        ''' Null or empty stored text is returned unchanged. Any decryption failure yields an empty
        ''' string instead of an exception, so callers cannot tell a bad value from an unset one.
        ''' </summary>
        Public ReadOnly Property GetAccessKey As String
            Get
                If String.IsNullOrEmpty(_accessKey) Then
                    Return _accessKey
                End If
                Try
                    Return TripleDes.DecryptString(_accessKey, Nothing, Nothing)
                Catch ex As Exception
                    Return ""
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Null or empty input is stored as given, without encryption. If encryption throws, the
        ''' key is cleared to an empty string.
        ''' </summary>
        Public Sub SetAccessKey(value As String)
            If String.IsNullOrEmpty(value) Then
                _accessKey = value
            Else
                Try
                    _accessKey = TripleDes.EncryptString(value, Nothing, Nothing)
                Catch ex As Exception
                    _accessKey = ""
                End Try
            End If
        End Sub

        Public ReadOnly Property GetSecretKey As String
            Get
                If String.IsNullOrEmpty(_secretKey) Then
                    Return _secretKey
                End If
                Try
                    Return TripleDes.DecryptString(_secretKey, Nothing, Nothing)
                Catch ex As Exception
                    Return ""
                End Try
            End Get
        End Property

        Public Sub SetSecretKey(value As String)
            If String.IsNullOrEmpty(value) Then
                _secretKey = value
            Else
                Try
                    _secretKey = TripleDes.EncryptString(value, Nothing, Nothing)
                Catch ex As Exception
                    _secretKey = ""
                End Try
            End If
        End Sub

    End Class
End Namespace

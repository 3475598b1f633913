' Plain holder for a bucket name and a key prefix, stored without checks. Both fields start as
' Nothing until set.
Namespace Entity.WorkEntity
    Public Class WkEntityAwsS3SettingFile

        Private _bucketName As String
        Private _keyPrefix As String

        Public Property BucketName() As String
            Get
                Return _bucketName
            End Get
            Set(ByVal value As String)
                _bucketName = value
            End Set
        End Property

        ''' <summary>
        ''' The prefix is kept exactly as given, and no separator is added or removed.
        ''' </summary>
        Public Property KeyPrefix() As String
            Get
                Return _keyPrefix
            End Get
            Set(ByVal value As String)
                _keyPrefix = value
            End Set
        End Property

    End Class
End Namespace

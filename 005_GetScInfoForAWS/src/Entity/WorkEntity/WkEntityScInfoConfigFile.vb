' Carries database settings (user, password, name, host, port), two paths named APath and DPath, a
' connection string and an error message. The connection string is only stored and returned here,
' not built from the other fields. The database password follows the same pattern as the other
' work entities: DbPass holds the stored text, SetDbPassword encrypts through Utility.TripleDes
' and GetDbPassword decrypts.
Namespace Entity.WorkEntity
Public Class WkEntityScInfoConfigFile
    ''' <summary>
    ''' _connectString and _errMsg start as empty strings so their getters never return Nothing
    ''' before being set; the other fields start as Nothing.
    ''' </summary>
    Private _connectString As String = ""
    Private _errMsg As String = ""
    Private _aPath As String
    Private _dPath As String
    Private _dbUser As String
    Private _dbPass As String
    Private _dbName As String
    Private _dbHost As String
    ''' <summary>
    ''' The port is kept as text, so no numeric check happens here.
    ''' </summary>
    Private _dbPort As String
    Public Property [APath]() As String
        Get
            Return _aPath
        End Get
        Set(value As String)
            _aPath = value
        End Set
    End Property
    Public Property [DPath]() As String
        Get
            Return _dPath
        End Get
        Set(value As String)
            _dPath = value
        End Set
    End Property
    Public Property [DbUser]() As String
        Get
            Return _dbUser
        End Get
        Set(value As String)
            _dbUser = value
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes the stored form, which is encrypted text when it was written through
    ''' SetDbPassword; GetDbPassword gives the decrypted value.
    ''' </summary>
    Public Property [DbPass]() As String
        Get
            Return _dbPass
        End Get
        Set(value As String)
            _dbPass = value
        End Set
    End Property
    Public Property [DbName]() As String
        Get
            Return _dbName
        End Get
        Set(value As String)
            _dbName = value
        End Set
    End Property
    Public Property [DbHost]() As String
        Get
            Return _dbHost
        End Get
        Set(value As String)
            _dbHost = value
        End Set
    End Property
    Public Property [DbPort]() As String
        Get
            Return _dbPort
        End Get
        Set(value As String)
            _dbPort = value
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

    Public ReadOnly Property GetConnectString() As String
        Get
            Return _connectString
        End Get
    End Property
    Public WriteOnly Property SetConnectString() As String
        Set(value As String)
            _connectString = value
        End Set
    End Property

    Public ReadOnly Property GetDbPassword() As String
        Get
            ' Empty or Nothing is returned without decryption; a failed decryption returns the
            ' stored text unchanged, so a plaintext password still reads back as itself.
            If String.IsNullOrEmpty(_dbPass) Then
                Return _dbPass
            Else
                Try
                    Return Utility.TripleDes.DecryptString(_dbPass, Nothing, Nothing)
                Catch ex As Exception
                    Return _dbPass
                End Try
            End If
        End Get
    End Property
    Public WriteOnly Property SetDbPassword() As String
        Set(value As String)
            ' Empty or Nothing is stored unencrypted; if encryption throws, the previous stored
            ' value is kept.
            If String.IsNullOrEmpty(value) Then
                _dbPass = value
            Else
                Try
                    _dbPass = Utility.TripleDes.EncryptString(value, Nothing, Nothing)
                Catch ex As Exception
                    _dbPass = _dbPass
                End Try
            End If
        End Set
    End Property
End Class
End Namespace

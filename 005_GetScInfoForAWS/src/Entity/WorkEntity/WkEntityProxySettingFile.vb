' Holds proxy authentication settings: an integer auth type, a user name and a password.
' SetProxyPassword encrypts on write and GetProxyPassword decrypts on read through
' Utility.TripleDes, while ProxyPassword exposes the stored text unchanged.
Namespace Entity.WorkEntity
Public Class WkEntityProxySettingFile
    Private _errMsg As String = ""
    Private _proxyAuthType As Integer
    Private _proxyUser As String
    Private _proxyPassword As String

    Public Property ProxyAuthType() As Integer
        Get
            Return _proxyAuthType
        End Get
        Set(value As Integer)
            _proxyAuthType = value
        End Set
    End Property
    ''' <summary>
    ''' Stores the text only when IsNumeric passes, relying on implicit conversion to Integer: "2"
    ''' becomes 2, "abc" leaves the current value, "2.5" rounds to 2, and a numeric string beyond
    ''' the Integer range throws OverflowException.
    ''' </summary>
    Public Overridable Sub SetProxyAuthType(value As String)
        If IsNumeric(value) Then
            _proxyAuthType = value
        End If
    End Sub

    Public Property ProxyUser() As String
        Get
            Return _proxyUser
        End Get
        Set(ByVal value As String)
            _proxyUser = value
        End Set
    End Property

    Public Property [ProxyPassword]() As String
        Get
            Return _proxyPassword
        End Get
        Set(value As String)
            _proxyPassword = value
        End Set
    End Property

    Public ReadOnly Property GetProxyPassword() As String
        Get
            ' Empty or Nothing bypasses decryption; if DecryptString throws, the stored text is
            ' returned as is.
            If String.IsNullOrEmpty(_proxyPassword) Then
                Return _proxyPassword
            Else
                Try
                    Return Utility.TripleDes.DecryptString(_proxyPassword, Nothing, Nothing)
                Catch ex As Exception
                    Return _proxyPassword
                End Try
            End If
        End Get
    End Property
    Public WriteOnly Property SetProxyPassword() As String
        Set(value As String)
            ' Empty or Nothing is stored unencrypted; on an encryption failure the old stored
            ' value stays.
            If String.IsNullOrEmpty(value) Then
                _proxyPassword = value
            Else
                Try
                    _proxyPassword = Utility.TripleDes.EncryptString(value, Nothing, Nothing)
                Catch ex As Exception
                    _proxyPassword = _proxyPassword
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

' Holds proxy authentication settings: an auth type number, a user name and a password kept in
' encrypted form. SetProxyPassword encrypts plain text on the way in and GetProxyPassword decrypts
' it on the way out, while the ProxyPassword property reads and writes the stored form unchanged.
Imports SmartCatTools.Utility

Namespace Entity.WorkEntity
Public Class WkEntityProxySettingFile

    ''' <summary>プロキシ認証種別（Basic：アプリケーションで保有する認証情報を利用）</summary>
    Public Enum eProxyAuthType As Integer
        Basic = Consts.Status.ProxyAuthType.Application
    End Enum

    Private _proxyAuthType As Integer

    Public Property ProxyAuthType() As Integer
        Get
            Return _proxyAuthType
        End Get
        Set(ByVal value As Integer)
            _proxyAuthType = value
        End Set
    End Property

    Public Overridable Sub SetProxyAuthType(ByVal value As String)
        ' Non-numeric text leaves the current type as it was; numeric text goes through CInt, so
        ' "1.5" becomes 2.
        If IsNumeric(value) Then
            _proxyAuthType = CInt(value)
        End If
    End Sub

    Private _proxyUser As String
    Public Property ProxyUser() As String
        Get
            Return _proxyUser
        End Get
        Set(ByVal value As String)
            _proxyUser = value
        End Set
    End Property

    Private _proxyPassword As String
    Public Property ProxyPassword() As String
        Get
            Return _proxyPassword
        End Get
        Set(ByVal value As String)
            _proxyPassword = value
        End Set
    End Property

    Public ReadOnly Property GetProxyPassword() As String
        Get
            ' Null or empty is returned as is without decrypting, and if decryption throws, the
            ' stored text comes back unchanged.
            If String.IsNullOrEmpty(_proxyPassword) Then
                Return _proxyPassword
            End If
            Try
                Return TripleDes.DecryptString(_proxyPassword, Nothing, Nothing)
            Catch ex As Exception
                Return _proxyPassword
            End Try

        End Get
    End Property

    Public Sub SetProxyPassword(ByVal value As String)
        If String.IsNullOrEmpty(value) Then
            _proxyPassword = value
        Else
            Try
                ' If encryption throws, the stored password becomes an empty string rather than
                ' the plain text.
                _proxyPassword = TripleDes.EncryptString(value, Nothing, Nothing)
            Catch ex As Exception
                _proxyPassword = ""
            End Try
        End If
    End Sub

End Class
End Namespace

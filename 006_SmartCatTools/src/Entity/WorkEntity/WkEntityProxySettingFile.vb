' Holds proxy authentication settings: a numeric auth type, a user name and a password. The
' password is stored encrypted, since SetProxyPassword encrypts through TripleDes and
' GetProxyPassword decrypts. The ProxyPassword property reads and writes the stored text
' unchanged.
Imports SmartCatTools.Utility

Namespace Entity.WorkEntity
    Public Class WkEntityProxySettingFile

        ''' <summary>
        ''' プロキシフォーム認証種別(0:なし 1:基本認証 2:ダイジェスト認証)
        ''' </summary>
        Private _proxyAuthType As Integer
        ''' <summary>
        ''' プロキシ認証用ユーザ
        ''' </summary>
        Private _proxyUser As String
        ''' <summary>
        ''' プロキシ認証用パスワード
        ''' </summary>
        Private _proxyPassword As String

        ''' <summary>
        ''' This setter accepts any Integer. Only SetProxyAuthType filters its input, and neither of
        ''' them checks the 0 to 2 range.
        ''' </summary>
        Public Property ProxyAuthType As Integer
            Get
                Return _proxyAuthType
            End Get
            Set(value As Integer)
                _proxyAuthType = value
            End Set
        End Property
        ''' <summary>
        ''' Non-numeric text leaves the current type unchanged. Numeric text is converted with VB
        ''' rounding, so "1.6" becomes 2.
        ''' </summary>
        Public Overridable Sub SetProxyAuthType(value As String)
            If IsNumeric(value) Then
                _proxyAuthType = CType(value, Integer)
            End If
        End Sub

        Public Property ProxyUser As String
            Get
                Return _proxyUser
            End Get
            Set(value As String)
                _proxyUser = value
            End Set
        End Property

        Public Property ProxyPassword As String
            Get
                Return _proxyPassword
            End Get
            Set(value As String)
                _proxyPassword = value
            End Set
        End Property

        ''' <summary>
        ''' Null or empty stored text comes back as it is. A failed decryption returns an empty
        ''' string rather than throwing.
        ''' </summary>
        Public ReadOnly Property GetProxyPassword As String
            Get
                If String.IsNullOrEmpty(_proxyPassword) Then
                    Return _proxyPassword
                End If
                Try
                    Return TripleDes.DecryptString(_proxyPassword, Nothing, Nothing)
                Catch ex As Exception
                    Return ""
                End Try
            End Get
        End Property
        ''' <summary>
        ''' Empty input is stored without encryption. If encryption throws, the stored password
        ''' becomes an empty string.
        ''' </summary>
        Public Sub SetProxyPassword(value As String)
            If String.IsNullOrEmpty(value) Then
                _proxyPassword = value
            Else
                Try
                    _proxyPassword = TripleDes.EncryptString(value, Nothing, Nothing)
                Catch ex As Exception
                    _proxyPassword = ""
                End Try
            End If
        End Sub

    End Class
End Namespace

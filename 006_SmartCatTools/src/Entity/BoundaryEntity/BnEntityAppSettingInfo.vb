' Holds application setting values behind Overridable get/set properties that store whatever they
' are given without checks. Defaults are set on the fields themselves.
Namespace Entity.BoundaryEntity
Public Class BnEntityAppSettingInfo

    ''' <summary>
    ''' Starts at 0 when never assigned.
    ''' </summary>
    Private _nextDays As Decimal
    ''' <summary>
    ''' Defaults to "0", the same text as Flg.FlgOff, so customisation reads as off until it is set.
    ''' </summary>
    Private _useCustomize As String = "0"
    ''' <summary>
    ''' Host name and IP address start empty rather than Nothing, so string calls on them do not
    ''' throw before assignment.
    ''' </summary>
    Private _hostName As String = String.Empty
    Private _hostIpAddress As String = String.Empty
    ''' <summary>
    ''' Starts at 100000, the same number as the default Timeout of .NET's HttpWebRequest, which
    ''' counts milliseconds (100 seconds).
    ''' </summary>
    Private _webRequestTimeOut As Integer = 100000
    Private _supportKanriBango As String = String.Empty
    Private _pathScAplication As String = String.Empty
    Private _pathScUserSetting As String = String.Empty
    ''' <summary>
    ''' Stays Nothing until a FileVersionInfo is assigned, so readers must check before using
    ''' members such as FileVersion.
    ''' </summary>
    Private _scExeVersion As System.Diagnostics.FileVersionInfo = Nothing

    Public Overridable Property NextDays() As Decimal
        Get
            Return _nextDays
        End Get
        Set(ByVal value As Decimal)
            _nextDays = value
        End Set
    End Property

    Public Overridable Property UseCustomize() As String
        Get
            Return _useCustomize
        End Get
        Set(ByVal value As String)
            _useCustomize = value
        End Set
    End Property

    Public Overridable Property HostName() As String
        Get
            Return _hostName
        End Get
        Set(ByVal value As String)
            _hostName = value
        End Set
    End Property

    Public Overridable Property HostIpAddress() As String
        Get
            Return _hostIpAddress
        End Get
        Set(ByVal value As String)
            _hostIpAddress = value
        End Set
    End Property

    Public Overridable Property WebRequestTimeOut() As Integer
        Get
            Return _webRequestTimeOut
        End Get
        Set(ByVal value As Integer)
            _webRequestTimeOut = value
        End Set
    End Property

    Public Overridable Property SupportKanriBango() As String
        Get
            Return _supportKanriBango
        End Get
        Set(ByVal value As String)
            _supportKanriBango = value
        End Set
    End Property

    Public Overridable Property ScExeVersion() As System.Diagnostics.FileVersionInfo
        Get
            Return _scExeVersion
        End Get
        Set(ByVal value As System.Diagnostics.FileVersionInfo)
            _scExeVersion = value
        End Set
    End Property

End Class
End Namespace

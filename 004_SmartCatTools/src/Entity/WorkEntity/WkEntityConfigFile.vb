' Holds the tool's configuration in memory: two WkEntityNoticeURL entries, a
' WkEntityProxySettingFile, a flag, a timeout, three timestamps kept as text, a user-setting path
' and the YokujituTutiOff value. Every member is plain get/set storage except YokujituTutiFlag,
' which derives "0" or "1" from YokujituTutiOff. The nested entries start as Nothing, so whatever
' loads the configuration must assign them before other code reads through them.
Namespace Entity.WorkEntity
Public Class WkEntityConfigFile

    ''' <summary>
    ''' Nothing until assigned; the getters below return Nothing rather than creating an empty
    ''' entry.
    ''' </summary>
    Private _galdenexHdNoticeURL As WkEntityNoticeURL = Nothing
    Private _smartCatNoticeURL As WkEntityNoticeURL = Nothing
    Private _proxySetting As WkEntityProxySettingFile = Nothing

    ''' <summary>
    ''' Starts as "1" and is stored as text, not Boolean; nothing here checks that later values stay
    ''' "0" or "1".
    ''' </summary>
    Private _tutiFlag As String = "1"
    ''' <summary>
    ''' Same starting value as WkEntityNoticeURL.WebRequestTimeOut, but the two are separate fields
    ''' and setting one does not change the other.
    ''' </summary>
    Private _webRequestTimeOut As Integer = 100000

    ''' <summary>
    ''' Times are kept as strings, so any parsing or comparison is left to the caller.
    ''' </summary>
    Private _lastCheckTime As String = String.Empty
    Private _galdenexHdFileLastWriteTime As String = String.Empty
    Private _smartCatFileLastWriteTime As String = String.Empty

    Private _yokujituTutiOff As String = String.Empty

    Private _pathUserSetting As String = String.Empty

    Public Overridable Property TutiFlag() As String
        Get
            Return _tutiFlag
        End Get
        Set(ByVal value As String)
            _tutiFlag = value
        End Set
    End Property

    Public Overridable Property LastCheckTime() As String
        Get
            Return _lastCheckTime
        End Get
        Set(ByVal value As String)
            _lastCheckTime = value
        End Set
    End Property

    Public Overridable Property GaldenexHdFileLastWriteTime() As String
        Get
            Return _galdenexHdFileLastWriteTime
        End Get
        Set(ByVal value As String)
            _galdenexHdFileLastWriteTime = value
        End Set
    End Property

    Public Overridable Property SmartCatFileLastWriteTime() As String
        Get
            Return _smartCatFileLastWriteTime
        End Get
        Set(ByVal value As String)
            _smartCatFileLastWriteTime = value
        End Set
    End Property

    Public Overridable Property PathUserSetting() As String
        Get
            Return _pathUserSetting
        End Get
        Set(ByVal value As String)
            _pathUserSetting = value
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

    Public Overridable Property YokujituTutiOff() As String
        Get
            Return _yokujituTutiOff
        End Get
        Set(ByVal value As String)
            _yokujituTutiOff = value
        End Set
    End Property

    Public Property GaldenexHdNoticeURL As WkEntityNoticeURL
        Set(value As WkEntityNoticeURL)
            _galdenexHdNoticeURL = value
        End Set
        Get
            Return _galdenexHdNoticeURL
        End Get
    End Property

    Public Property SmartCatNoticeURL As WkEntityNoticeURL
        Set(value As WkEntityNoticeURL)
            _smartCatNoticeURL = value
        End Set
        Get
            Return _smartCatNoticeURL
        End Get
    End Property

    Public Property ProxySetting As WkEntityProxySettingFile
        Set(value As WkEntityProxySettingFile)
            _proxySetting = value
        End Set
        Get
            Return _proxySetting
        End Get
    End Property

    ''' <summary>
    ''' Computed on each read: a null or empty YokujituTutiOff gives "0", and any other text, even a
    ''' single space, gives "1".
    ''' </summary>
    Public ReadOnly Property YokujituTutiFlag As String
        Get
            If String.IsNullOrEmpty(_yokujituTutiOff) Then
                Return "0"
            Else
                Return "1"
            End If
        End Get
    End Property
End Class
End Namespace

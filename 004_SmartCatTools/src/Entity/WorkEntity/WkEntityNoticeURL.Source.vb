' Part of WkEntityNoticeURL that stores a default URL, a timeout and a nested
' WkEntityNoticeURLList, so one entry can carry a list of further entries.
Namespace Entity.WorkEntity
Partial Public Class WkEntityNoticeURL

    ''' <summary>
    ''' Unlike most string fields in these entities, this one has no initializer and starts as
    ''' Nothing, not String.Empty.
    ''' </summary>
    Private _urlhistory_defaulturl As String
    Private _defineImportantNoticeURL As WkEntityNoticeURLList = Nothing
    Private _webRequestTimeOut As Integer = 100000

    Public Overridable Property Urlhistory_Defaulturl() As String
        Get
            Return _urlhistory_defaulturl
        End Get
        Set(ByVal value As String)
            _urlhistory_defaulturl = value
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

    Public Property DefineImportantNoticeURL As WkEntityNoticeURLList
        Set(value As WkEntityNoticeURLList)
            _defineImportantNoticeURL = value
        End Set
        Get
            Return _defineImportantNoticeURL
        End Get
    End Property
End Class
End Namespace

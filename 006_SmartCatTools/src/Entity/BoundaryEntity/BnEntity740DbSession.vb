' Data holder for one database session, with properties named after columns of PostgreSQL's
' pg_stat_activity view (database, process id, user, application name, start time, client
' address).
Namespace Entity.BoundaryEntity
Public Class BnEntity740DbSession

    'PostgreSql 9.2 はしない
    Private _datName As String = String.Empty
    ''' <summary>
    ''' Starts at 0 when never assigned.
    ''' </summary>
    Private _pid As Decimal
    Private _useName As String = String.Empty
    Private _application_name As String = String.Empty
    ''' <summary>
    ''' Unlike the three string fields above, BackendStart and ClientAddr start as Nothing, so
    ''' callers that read them before assignment must allow for null.
    ''' </summary>
    Private _backend_start As String
    Private _client_addr As String

    ''' <summary>
    ''' Every property is a plain Overridable get/set with no checks, so any value, including
    ''' Nothing, is stored as given.
    ''' </summary>
    Public Overridable Property DatName() As String
        Get
            Return _datName
        End Get
        Set(ByVal value As String)
            _datName = value
        End Set
    End Property

    Public Overridable Property Pid() As Decimal
        Get
            Return _pid
        End Get
        Set(ByVal value As Decimal)
            _pid = value
        End Set
    End Property

    Public Overridable Property UseName() As String
        Get
            Return _useName
        End Get
        Set(ByVal value As String)
            _useName = value
        End Set
    End Property

    Public Overridable Property ApplicationName() As String
        Get
            Return _application_name
        End Get
        Set(ByVal value As String)
            _application_name = value
        End Set
    End Property

    Public Overridable Property BackendStart() As String
        Get
            Return _backend_start
        End Get
        Set(ByVal value As String)
            _backend_start = value
        End Set
    End Property

    Public Overridable Property ClientAddr() As String
        Get
            Return _client_addr
        End Get
        Set(ByVal value As String)
            _client_addr = value
        End Set
    End Property
End Class
End Namespace

Namespace Consts.AppSetting
Public Class Postgres
    ''' <summary>
    ''' Full paths to the PostgreSQL client tools; each EXEC_ constant holds the bare program name
    ''' without path or extension.
    ''' </summary>
    Public Const PATH_PG_DUMP As String = "C:\sc-postgres10\bin\pg_dump.exe"
    Public Const EXEC_PG_DUMP As String = "pg_dump"
    Public Const PATH_PG_RESTORE As String = "C:\sc-postgres10\bin\pg_restore.exe"
    Public Const EXEC_PG_RESTORE As String = "pg_restore"
    Public Const PATH_PSQL As String = "C:\sc-postgres10\bin\psql.exe"
    Public Const EXEC_PSQL As String = "psql"
    ''' <summary>
    ''' A second psql location under a different install directory.
    ''' </summary>
    Public Const PATH_PSQL_VER2 As String = "C:\sc-postgres\bin\psql.exe"

    ''' <summary>
    ''' Message texts describing a connection that is missing, not open or broken.
    ''' </summary>
    Public Const EXCEPTION_CONNECTION_NULL As String = "The Connection is not set."
    Public Const EXCEPTION_CONNECTION_NOT_OPEN As String = "The Connection is not open."
    Public Const EXCEPTION_CONNECTION_BROKEN As String = "The Connection is broken."
    ''' <summary>
    ''' "55P03" is the PostgreSQL SQLSTATE code for lock_not_available.
    ''' </summary>
    Public Const EXCEPTION_CODE_LOCK_WAIT As String = "55P03"
    Public Const EXCEPTION_CONNECTION_NOT_OPEN2 As String = "Connection is not open"
End Class
End Namespace

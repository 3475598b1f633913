' Holds fixed install paths and executable names for PostgreSQL client tools, plus Npgsql
' exception message texts and one SQLSTATE code.
Namespace Consts.AppSetting
Public Class Postgres

#Region "バックアップ実行ファイル定数定義"
    Public Const PATH_PG_DUMP As String = "C:\sc-postgres10\bin\pg_dump.exe"
    Public Const EXEC_PG_DUMP As String = "pg_dump"
    Public Const PATH_PG_RESTORE As String = "C:\sc-postgres10\bin\pg_restore.exe"
    Public Const EXEC_PG_RESTORE As String = "pg_restore"
    ''' <summary>
    ''' PATH_PSQL points at a folder without a version suffix, unlike PATH_PSQL10 and PATH_PSQL14,
    ''' so the three name three different installs.
    ''' </summary>
    Public Const PATH_PSQL As String = "C:\sc-postgres\bin\psql.exe"
    Public Const PATH_PSQL10 As String = "C:\sc-postgres10\bin\psql.exe"
    Public Const PATH_PSQL14 As String = "C:\sc-postgres14\bin\psql.exe"
    Public Const EXEC_PSQL As String = "psql"
#End Region

#Region "Npgsql例外定数定義"
    Public Const EXCEPTION_CONNECTION_NULL As String = "The Connection is not set."
    Public Const EXCEPTION_CONNECTION_NOT_OPEN As String = "The Connection is not open."
    Public Const EXCEPTION_CONNECTION_BROKEN As String = "The Connection is broken."

    ''' <summary>
    ''' A PostgreSQL SQLSTATE code (lock_not_available), not message text, so it compares against an
    ''' error's state code rather than its message.
    ''' </summary>
    Public Const EXCEPTION_CODE_LOCK_WAIT As String = "55P03"
    ''' <summary>
    ''' Differs from EXCEPTION_CONNECTION_NOT_OPEN by the leading "The" and the final period, so an
    ''' exact comparison with one never equals the other.
    ''' </summary>
    Public Const EXCEPTION_CONNECTION_NOT_OPEN2 As String = "Connection is not open"

#End Region
End Class
End Namespace

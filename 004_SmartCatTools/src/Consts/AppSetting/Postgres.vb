Namespace Consts.AppSetting
    ''' <summary>
    ''' The tool paths assume a fixed install folder. The EXCEPTION values are message texts, except
    ''' EXCEPTION_CODE_LOCK_WAIT, which is the PostgreSQL SQLSTATE for lock not available. NOT_OPEN
    ''' and NOT_OPEN2 have different wording.
    ''' </summary>
    Public Class Postgres
        ''' <summary>pg_dump 絶対パス</summary>
        Public Const PATH_PG_DUMP As String = "C:\sc-postgres10\bin\pg_dump.exe"

        ''' <summary>pg_dump 実行名</summary>
        Public Const EXEC_PG_DUMP As String = "pg_dump"

        ''' <summary>pg_restore 絶対パス</summary>
        Public Const PATH_PG_RESTORE As String = "C:\sc-postgres10\bin\pg_restore.exe"

        ''' <summary>pg_restore 実行名</summary>
        Public Const EXEC_PG_RESTORE As String = "pg_restore"

        ''' <summary>psql 絶対パス</summary>
        Public Const PATH_PSQL As String = "C:\sc-postgres10\bin\psql.exe"

        ''' <summary>psql 実行名</summary>
        Public Const EXEC_PSQL As String = "psql"

        ''' <summary> SqlException(Connectionが未設定) 発生時メッセージ </summary>
        Public Const EXCEPTION_CONNECTION_NULL As String = "The Connection is not set."

        ''' <summary> SqlException(Connection Not Open) 発生時メッセージ </summary>
        Public Const EXCEPTION_CONNECTION_NOT_OPEN As String = "The Connection is not open."

        ''' <summary> SqlException(Connection Broken) 発生時メッセージ </summary>
        Public Const EXCEPTION_CONNECTION_BROKEN As String = "The Connection is broken."

        ''' <summary> SqlException(Lock Wait) 発生時メッセージ </summary>
        Public Const EXCEPTION_CODE_LOCK_WAIT As String = "55P03"

        ''' <summary> SqlException(Connection is not open) 発生時メッセージ </summary>
        Public Const EXCEPTION_CONNECTION_NOT_OPEN2 As String = "Connection is not open"
    End Class
End Namespace

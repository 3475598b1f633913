' Runs SQL against PostgreSQL through Npgsql by filling the AbstractDataBaseManager hooks for
' connect, transaction, savepoint, read and update. Each execution builds an NpgsqlCommand on the
' one shared connection and binds values from BindInfo, or row by row from BindArrayInfo.
' PostgreSQL error codes are then mapped onto the framework's unique, lock and base exceptions.
' When UseSave is on, a statement that hits a lock-not-available error is rolled back to a
' savepoint and retried every 5 seconds until WaitTimeForLock seconds have passed. UseSave,
' WaitTimeForLock and CommandTimeout are reset after every execution, so they must be set again
' before each statement.
Imports Npgsql
Imports DravaLia.DataAccess
Imports DravaLia.Exceptions
Imports DravaLia.EnumType
Imports System.Text
Imports Microsoft.VisualBasic
Imports System.Data.Common

''' <summary>
''' データベースアクセスクラス(PostgreSQL専用)
''' </summary>
''' <remarks></remarks>
Public Class DataBaseManagerPostgres
    Inherits AbstractDataBaseManager
    ''' <summary>
    ''' PostgreSQL SQLSTATE codes compared with PostgresException.SqlState: 23505 is
    ''' unique_violation and 55P03 is lock_not_available.
    ''' </summary>
    Private Const ErrorUnique As String = "23505"
    Private Const ErrorLockWait As String = "55P03"
    Private Const ErrorConnectException As String = "8003"

    Private Const ErrorNoConnect As String = "8003"
    Private Const ErrorConnectFailed As String = "8006"
    ''' <summary>
    ''' Default retry window in seconds; CleanUp restores WaitTimeForLock to this after each
    ''' execution.
    ''' </summary>
    Private Const WaitTimeForLockDefault As Integer = 60
    ''' <summary>
    ''' Savepoint name taken before an execution when UseSave is on, and rolled back to when a lock
    ''' wait fails so that the statement can be retried.
    ''' </summary>
    Private Const Latest As String = "LATEST"

    ''' <summary>
    ''' データベース接続
    ''' </summary>
    ''' <remarks></remarks>
    Protected _cnn As NpgsqlConnection

    ''' <summary>
    ''' 接続時にセットする接続文字列
    ''' </summary>
    ''' <remarks></remarks>
    Protected _connectionString As String

    ''' <summary>
    ''' トランザクション指定時に利用するトランザクション情報
    ''' </summary>
    ''' <remarks></remarks>
    Protected _trn As NpgsqlTransaction

    ''' <summary>
    ''' コマンドタイムアウト値(秒)
    ''' </summary>
    ''' <remarks></remarks>
    Protected _commandTimeout As Integer = -1

    ''' <summary>
    ''' ロック待ち時間
    ''' </summary>
    ''' <remarks></remarks>
    Protected _waitTimeForLock As Integer = WaitTimeForLockDefault

    ''' <summary>
    ''' セーブポイントを利用
    ''' </summary>
    ''' <remarks></remarks>
    Protected _useSave As Boolean = False

    ''' <summary>
    ''' Savepoint names created by OnSave in the current transaction; a name appears at most once
    ''' because OnSave releases an existing one before saving it again.
    ''' </summary>
    Protected _savepoints As New List(Of String)

    ''' <summary>
    ''' トランザクション開始処理フック
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnBeginTransaction()
        ' Read committed isolation is fixed here. The savepoint list is cleared because savepoints
        ' of a previous transaction no longer exist on the server.
        _trn = _cnn.BeginTransaction(IsolationLevel.ReadCommitted)
        _savepoints.Clear()
    End Sub

    Protected Overrides Sub OnSave(savepointName As String)
        ' Outside a transaction nothing is created or recorded.
        If IsTransaction Then
            If _savepoints.IndexOf(savepointName) >= 0 Then
                ' Released the way Save names it, so the quoted name matches.
                _trn.Release(savepointName)
                _savepoints.Remove(savepointName)
            End If
            ' After the optional release, the name is saved anew and recorded, so repeated saves
            ' of LATEST leave exactly one savepoint of that name, at the newest position.
            _trn.Save(savepointName)
            _savepoints.Add(savepointName)
        End If
    End Sub

    ''' <summary>
    ''' ロールバック処理フック
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnRollback()
        ' The transaction object is disposed after rollback; the savepoint list is only cleared at
        ' the next OnBeginTransaction.
        _trn.Rollback()
        Me.DisposeTransaction()
    End Sub

    Protected Overrides Sub OnRollback(savepointName As String)
        ' Rolls back to the named savepoint without ending the transaction; PostgreSQL keeps the
        ' savepoint after ROLLBACK TO, so the list is left unchanged and the same name can be
        ' rolled back to again on the next retry.
        _trn.Rollback(savepointName)
    End Sub

    ''' <summary>
    ''' コミット処理フック
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnCommit()
        _trn.Commit()
        Me.DisposeTransaction()
    End Sub

    ''' <summary>
    ''' 接続処理フック
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnOpen()
        ' The connection object is created once and reused; the connection string is reassigned on
        ' every open, so a changed ConnectionString takes effect at the next open.
        If _cnn Is Nothing Then
            _cnn = New NpgsqlConnection()
        End If
        _cnn.ConnectionString = _connectionString
        _cnn.Open()
    End Sub

    ''' <summary>
    ''' データベース接続処理
    ''' </summary>
    ''' <param name="cnnString">データベース接続文字列</param>
    ''' <remarks></remarks>
    Public Overloads Sub Open(cnnString As String)
        ' The string is stored before Open runs because OnOpen reads it from _connectionString.
        _connectionString = cnnString
        Me.Open()
    End Sub

    ''' <summary>
    ''' 切断処理フック
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClose()
        ' Only closes; the connection object is kept for a later OnOpen and is disposed in
        ' OnDisposable.
        _cnn.Close()
    End Sub

    ''' <summary>
    ''' リードプロセスフック
    ''' </summary>
    ''' <param name="sql">対象SQL</param>
    ''' <param name="mode">利用モード種別</param>
    ''' <returns>取得結果</returns>
    ''' <remarks></remarks>
    Protected Overrides Function OnExecuteReader(sql As String, mode As DbExecuteMode) As AbstractDataReader
        ' Declared outside the Using so the reader outlives disposal of the command and can be
        ' wrapped afterwards.
        Dim rdr As NpgsqlDataReader = Nothing
        Using cmd As New NpgsqlCommand
            cmd.Connection = _cnn
            cmd.CommandText = sql
            ' A negative value means no timeout was set for this statement, so the Npgsql default
            ' applies; 0 is passed through.
            If CommandTimeout >= 0 Then
                cmd.CommandTimeout = CommandTimeout
            End If
            ' バインド情報を設定
            SetBindParameters(cmd, mode)
            Try
                ' The retry window is measured from before the first attempt, so sleeps and
                ' earlier failed attempts count against WaitTimeForLock.
                Dim lockStartTime As DateTime = Now
                If _useSave Then
                    Me.Save(Latest)
                End If
                Do
                    Try
                        rdr = cmd.ExecuteReader()
                        Exit Do
                    Catch nex As PostgresException
                        Select Case nex.SqlState
                            Case ErrorLockWait
                                ' Retries only when savepoints are on and the window has not yet
                                ' run out. Example: with WaitTimeForLock 60 and every attempt
                                ' failing, attempts come roughly every 5 seconds, and the error is
                                ' rethrown at the first failure that happens more than 60 seconds
                                ' after lockStartTime.
                                If (Not _useSave) OrElse Date.Compare(lockStartTime.AddSeconds(WaitTimeForLock), Now) < 0 Then
                                    Throw
                                End If
                                ' A failed statement leaves the PostgreSQL transaction aborted, so
                                ' rolling back to the savepoint makes it usable again before the
                                ' retry.
                                Me.Rollback(Latest)
                            Case Else
                                Throw
                        End Select
                    Catch
                        Throw
                    End Try
                    System.Threading.Thread.Sleep(5000)
                Loop
            Catch ex As PostgresException
                ' Only PostgresException is translated; other exceptions propagate unchanged,
                ' after the Finally below has run.
                Dim dbMessage As String = CreateErrorSubMessage(ex)
                Select Case ex.SqlState
                    Case ErrorLockWait
                        Dim sb As New StringBuilder
                        sb.AppendLine("データベースロック取得に失敗しました。")
                        sb.AppendLine("しばらくしてから処理を再度実行してください。")
                        sb.AppendLine("状況が変わらなければデッドロックが発生している可能性があります。")
                        sb.AppendLine("----")
                        sb.AppendLine(ex.Message)
                        Throw New DataAccessLockException(sb.ToString(), sql, mode, Me.BindInfo, Me.BindArrayInfo, dbMessage)
                    Case Else
                        Throw New DataAccessBaseException(ex.Message, sql, mode, Me.BindInfo, Me.BindArrayInfo, dbMessage)
                End Select
            Finally
                ' Runs on success and failure alike, so per-statement settings never carry over to
                ' the next execution.
                Me.CleanUp()
            End Try
        End Using

        ' The preload reader copies all rows and closes the Npgsql reader at once, freeing the
        ' connection; the plain reader keeps it open while in use.
        If EmulatePreloadRead Then
            Return New DataPreloadReaderPostgres(rdr)
        Else
            Return New DataReaderPostgres(rdr)
        End If
    End Function

    ''' <summary>
    ''' ロック有りリードプロセスフック
    ''' </summary>
    ''' <param name="sql">対象SQL</param>
    ''' <param name="mode">利用モード種別</param>
    ''' <returns>成否フラグ</returns>
    ''' <remarks></remarks>
    Protected Overrides Function OnExecuteLockReader(sql As String, mode As DbExecuteMode, ByRef reader As AbstractDataReader) As Boolean
        ' Turns a lock failure into a False result with reader set to Nothing; any other exception
        ' is wrapped in BaseException.
        Try
            reader = OnExecuteReader(sql, mode)
            Return True
        Catch ex As Exception
            Select Case ex.GetType()
                ' The match is on the exact type, so a class derived from DataAccessLockException
                ' falls to the wrapping branch.
                Case GetType(DataAccessLockException)
                    reader = Nothing
                    Return False
                Case Else
                    Throw New BaseException(ex)
            End Select
        Finally
            Me.CleanUp()
        End Try
    End Function

    ''' <summary>
    ''' 更新プロセスフック
    ''' </summary>
    ''' <param name="sql">対象SQL</param>
    ''' <param name="mode">実行モード</param>
    ''' <returns>処理結果</returns>
    ''' <remarks></remarks>
    Protected Overrides Function OnExecuteNonQuery(sql As String, mode As DbExecuteMode) As Integer
        Using cmd As New NpgsqlCommand
            cmd.Connection = _cnn
            cmd.CommandText = sql
            If CommandTimeout >= 0 Then
                cmd.CommandTimeout = CommandTimeout
            End If

            Select Case mode
                Case DbExecuteMode.MODE_BIND_ARRAY_SQL
                    ' 配列バインドはすべて同じ数の配列を受け取る前提
                    Dim cnt As Integer = Me.BindArrayInfo.Values.FirstOrDefault().BindParamValue.Count
                    Dim res As Integer = 0
                    Try
                        ' Each row is bound and executed in turn and the affected counts are
                        ' summed. For example, three rows that each touch one record return 3, and
                        ' a count of 0 skips the loop and returns 0.
                        For idx As Integer = 0 To (cnt - 1)
                            SetBindParameters(cmd, idx, mode)
                            ' The retry window and the savepoint are renewed per row, so a lock
                            ' retry rolls back only the current row while earlier rows stay
                            ' applied in the transaction.
                            Dim lockStartTime As DateTime = Now
                            If _useSave Then
                                Me.Save(Latest)
                            End If
                            Do
                                Try
                                    res += cmd.ExecuteNonQuery()
                                    Exit Do
                                Catch nex As PostgresException
                                    Select Case nex.SqlState
                                        Case ErrorLockWait
                                            If (Not _useSave) OrElse Date.Compare(lockStartTime.AddSeconds(WaitTimeForLock), Now) < 0 Then
                                                Throw
                                            End If
                                            Me.Rollback(Latest)
                                        Case Else
                                            Throw
                                    End Select
                                Catch
                                    Throw
                                End Try
                                System.Threading.Thread.Sleep(5000)
                            Loop

                        Next
                        ' Returning here ends the array case; the single-statement path below is
                        ' reached only for other modes.
                        Return res
                    Catch ex As PostgresException
                        Dim dbMessage As String = CreateErrorSubMessage(ex)
                        Select Case ex.SqlState
                            Case ErrorUnique
                                Throw New DataAccessUniqueException(ex.Message, sql, mode, Me.BindInfo, Me.BindArrayInfo, dbMessage)
                            Case ErrorLockWait
                                Dim sb As New StringBuilder
                                sb.AppendLine("データベースロック取得に失敗しました。")
                                sb.AppendLine("しばらくしてから処理を再度実行してください。")
                                sb.AppendLine("状況が変わらなければデッドロックが発生している可能性があります。")
                                sb.AppendLine("----")
                                sb.AppendLine(ex.Message)
                                Throw New DataAccessLockException(sb.ToString(), sql, mode, Me.BindInfo, Me.BindArrayInfo, dbMessage)
                            Case Else
                                Throw New DataAccessBaseException(ex.Message, sql, mode, Me.BindInfo, Me.BindArrayInfo, dbMessage)
                        End Select
                    Finally
                        Me.CleanUp()
                    End Try
            End Select

            ' Single mode uses one binding and one execution, with the same lock retry as
            ' OnExecuteReader; the value returned is Npgsql's affected-row count.
            SetBindParameters(cmd, mode)
            Try
                Dim lockStartTime As DateTime = Now
                If _useSave Then
                    Me.Save(Latest)
                End If
                Do
                    Try
                        Return cmd.ExecuteNonQuery
                    Catch nex As PostgresException
                        Select Case nex.SqlState
                            Case ErrorLockWait
                                If (Not _useSave) OrElse Date.Compare(lockStartTime.AddSeconds(WaitTimeForLock), Now) < 0 Then
                                    Throw
                                End If

                                Me.Rollback(Latest)
                            Case Else
                                Throw
                        End Select
                    Catch
                        Throw
                    End Try
                    System.Threading.Thread.Sleep(5000)
                Loop
            Catch ex As PostgresException
                Dim dbMessage As String = CreateErrorSubMessage(ex)
                Select Case ex.SqlState
                    ' A unique violation gets its own exception type here, while in
                    ' OnExecuteReader it falls to the base exception.
                    Case ErrorUnique
                        Throw New DataAccessUniqueException(ex.Message, sql, mode, Me.BindInfo, Me.BindArrayInfo, dbMessage)
                    Case ErrorLockWait
                        Dim sb As New StringBuilder
                        sb.AppendLine("データベースロック取得に失敗しました。")
                        sb.AppendLine("しばらくしてから処理を再度実行してください。")
                        sb.AppendLine("状況が変わらなければデッドロックが発生している可能性があります。")
                        sb.AppendLine("----")
                        sb.AppendLine(ex.Message)
                        Throw New DataAccessLockException(sb.ToString(), sql, mode, Me.BindInfo, Me.BindArrayInfo, dbMessage)
                    Case Else
                        Throw New DataAccessBaseException(ex.Message, sql, mode, Me.BindInfo, Me.BindArrayInfo, dbMessage)
                End Select
            Finally
                Me.CleanUp()
            End Try
        End Using
    End Function

    ''' <summary>
    ''' ロック有り更新プロセスフック
    ''' </summary>
    ''' <param name="sql">対象SQL</param>
    ''' <param name="mode">実行モード</param>
    ''' <returns>処理結果</returns>
    ''' <remarks></remarks>
    Protected Overrides Function OnExecuteLockNonQuery(sql As String, mode As DbExecuteMode) As Boolean
        ' The affected-row count is discarded; only success (True) or a lock failure (False) is
        ' reported, and other errors are wrapped in BaseException.
        Try
            OnExecuteNonQuery(sql, mode)
            Return True
        Catch ex As Exception
            Select Case ex.GetType()
                Case GetType(DataAccessLockException)
                    Return False
                Case Else
                    Throw New BaseException(ex)
            End Select
        End Try
    End Function

    ''' <summary>
    ''' DBサーバーシステム日時文字列取得
    ''' </summary>
    ''' <param name="isFormat">日時フォーマット化FLAG</param>
    ''' <returns>DBサーバーシステム日時文字列</returns>
    ''' <remarks></remarks>
    Public Overrides Function GetSysDateTime(isFormat As Boolean) As String
        Dim sb As New SqlBuilder
        ' current_timestamp in PostgreSQL is the start time of the current transaction, so
        ' repeated calls inside one transaction return the same value.
        sb.AddSqlLine("Select to_char(current_timestamp, 'yyyy/mm/dd hh24:mi:ss') As DB_SYS_DATE ")

        Using dbDataReader = ExecuteReader(sb.ToSql(), DbExecuteMode.MODE_SINGLE_SQL)
            ' A SELECT without FROM returns exactly one row, so a single Read positions on it.
            dbDataReader.Read()
            If isFormat Then
                Return dbDataReader.ItemStr("DB_SYS_DATE")
            Else
                ' Stripping the separators turns the yyyy/mm/dd hh24:mi:ss text into a 14-digit
                ' yyyymmddhh24miss string.
                Return dbDataReader.ItemStr("DB_SYS_DATE").Replace("/", "").Replace(":", "").Replace(" ", "")
            End If
        End Using
    End Function

    ''' <summary>
    ''' システム日付文字列取得
    ''' </summary>
    ''' <param name="isFormat">日時フォーマット化FLAG</param>
    ''' <returns>DBサーバーシステム日付文字列</returns>
    ''' <remarks></remarks>
    Public Overrides Function GetSysDate(isFormat As Boolean) As String
        Dim sb As New SqlBuilder
        sb.AddSqlLine("Select to_char(current_timestamp, 'yyyy/mm/dd') As DB_SYS_DATE ")

        Using dbDataReader = ExecuteReader(sb.ToSql(), DbExecuteMode.MODE_SINGLE_SQL)
            dbDataReader.Read()
            If isFormat Then
                Return dbDataReader.ItemStr("DB_SYS_DATE")
            Else
                ' Without the slashes the result is an 8-digit yyyymmdd string.
                Return dbDataReader.ItemStr("DB_SYS_DATE").Replace("/", "")
            End If
        End Using
    End Function

    ''' <summary>
    ''' システム時間文字列取得
    ''' </summary>
    ''' <param name="isFormat">日時フォーマット化FLAG</param>
    ''' <returns>DBサーバーシステム時間文字列</returns>
    ''' <remarks></remarks>
    Public Overrides Function GetSysTime(isFormat As Boolean) As String
        Dim sb As New SqlBuilder
        sb.AddSqlLine("Select to_char(current_timestamp, 'hh24:mi:ss') As DB_SYS_DATE ")

        Using dbDataReader = ExecuteReader(sb.ToSql(), DbExecuteMode.MODE_SINGLE_SQL)
            dbDataReader.Read()
            If isFormat Then
                Return dbDataReader.ItemStr("DB_SYS_DATE")
            Else
                ' Without the colons the result is a 6-digit hh24miss string.
                Return dbDataReader.ItemStr("DB_SYS_DATE").Replace(":", "")
            End If
        End Using
    End Function

    ''' <summary>
    ''' リソース調達フック
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnDisposable()
        ' There is nothing to dispose if no open ever created the connection.
        If Not _cnn Is Nothing Then
            _cnn.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' 接続文字列プロパティ
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ConnectionString() As String
        Get
            Return _connectionString
        End Get
        Set(value As String)
            _connectionString = value
        End Set
    End Property

    ''' <summary>
    ''' UNICODE利用プロパティ（無効）
    ''' </summary>
    ''' <remarks>
    ''' PostgreSQLの場合、NationalCharの指定ができないため、強制的にTrueとなります。
    ''' </remarks>
    ''' <value></value>
    ''' <returns></returns>
    Public Overridable ReadOnly Property IsUseNationalChar As Boolean
        Get
            ' Fixed to True; there is no setter.
            Return True
        End Get
    End Property

    ''' <summary>
    ''' コマンドタイムアウト値プロパティ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property CommandTimeout As Integer
        Get
            ' -1 means unset; OnExecuteReader and OnExecuteNonQuery apply the value only when it
            ' is 0 or more.
            Return _commandTimeout
        End Get
        Set(value As Integer)
            _commandTimeout = value
        End Set
    End Property

    ''' <summary>
    ''' ロック取得：再取得までの秒数
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property WaitTimeForLock() As Integer
        Get
            ' Seconds within which a lock-not-available error is retried; it has an effect only
            ' while UseSave is True.
            Return _waitTimeForLock
        End Get
        Set(value As Integer)
            _waitTimeForLock = value
        End Set
    End Property

    ''' <summary>
    ''' クリーンアップ処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CleanUp()
        ' Restores the per-statement settings to their defaults: a 60-second lock window, no
        ' savepoint and an unset command timeout.
        WaitTimeForLock = WaitTimeForLockDefault
        Me.UseSave = False
        Me.ClearProperties()
    End Sub

    ''' <summary>
    ''' プロパティ初期化処理(Sql実行終了時に実行)
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub ClearProperties()
        ' Overridable so that a subclass can reset its own per-statement properties as well.
        Me.CommandTimeout = -1
    End Sub

    ''' <summary>
    ''' セーブポイントを利用する
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property UseSave As Boolean
        Get
            ' Must be True before an execution for lock retries to happen; it is cleared after
            ' each execution.
            Return _useSave
        End Get
        Set(value As Boolean)
            _useSave = value
        End Set
    End Property

    ''' <summary>
    ''' リードプリロードエミュレート有効化プロパティ
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Property EmulatePreloadRead As Boolean = True

    ''' <summary>
    ''' トランザクション情報破棄処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DisposeTransaction()
        Try
            ' An exception from Dispose is swallowed so that it cannot mask a commit or rollback
            ' that has already succeeded.
            _trn.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' バインド処理(単一SQL)（個別メソッドでオーバーロード可能：特殊な型に対応可能）
    ''' </summary>
    ''' <param name="cmd">コマンドオブジェクト</param>
    ''' <param name="mode">実行モード</param>
    ''' <remarks></remarks>
    Private Sub SetBindParameters(cmd As NpgsqlCommand, mode As DbExecuteMode)
        ' Parameters are cleared first so values from an earlier row or statement are not resent.
        cmd.Parameters.Clear()
        Select Case mode
            Case DbExecuteMode.MODE_SINGLE_SQL
                For Each info In Me.BindInfo
                    ' Nothing is replaced by DBNull.Value, which is how ADO.NET sends SQL NULL.
                    If info.BindParamValue Is Nothing Then
                        cmd.Parameters.AddWithValue(info.BindParamName, DBNull.Value)
                    Else
                        cmd.Parameters.AddWithValue(info.BindParamName, info.BindParamValue)
                    End If
                Next
            Case DbExecuteMode.MODE_BIND_ARRAY_SQL
                ' Array binding must go through the overload that takes an index.
                Throw New core.Exceptions.BaseException("配列のバインドの場合、この処理は通りません。プログラム側の問題です。")
        End Select
    End Sub

    ''' <summary>
    ''' バインド処理（個別メソッドでオーバーロード可能：特殊な型に対応可能）
    ''' </summary>
    ''' <param name="cmd">コマンドオブジェクト</param>
    ''' <remarks></remarks>
    Private Sub SetBindParameters(cmd As NpgsqlCommand, idx As Integer, mode As DbExecuteMode)
        cmd.Parameters.Clear()
        Select Case mode
            Case DbExecuteMode.MODE_SINGLE_SQL
                Throw New core.Exceptions.BaseException("単一のバインドの場合、この処理は通りません。プログラム側の問題です。")
            Case DbExecuteMode.MODE_BIND_ARRAY_SQL
                For Each info In Me.BindArrayInfo.Values
                    ' Takes the idx-th value of each array, so all parameters of one row come from
                    ' the same position.
                    If info.BindParamValue(idx) Is Nothing Then
                        cmd.Parameters.AddWithValue(info.BindParamName, DBNull.Value)
                    Else
                        cmd.Parameters.AddWithValue(info.BindParamName, info.BindParamValue(idx))
                    End If
                Next
        End Select
    End Sub

    ''' <summary>
    ''' エラーメッセージ生成処理
    ''' </summary>
    ''' <param name="ex">対象の例外オブジェクト</param>
    ''' <returns>エラーメッセージの本体</returns>
    ''' <remarks></remarks>
    Private Function CreateErrorSubMessage(ex As PostgresException) As String
        Dim sb As New StringBuilder
        sb.AppendFormat("内容:{0}", ex.Message).AppendLine()
        sb.AppendFormat("詳細:{0}", ex.Detail).AppendLine()
        ' A Position of 0 means the server reported no cursor position, so the statement and
        ' position lines are left out; the internal query below follows the same rule.
        If ex.Position <> 0 Then
            sb.AppendFormat("対象クエリ:{0}", ex.Statement).AppendLine()
            sb.AppendFormat("クエリ内カーソル位置:{0}", ex.Position).AppendLine()
        End If
        If ex.InternalPosition <> 0 Then
            sb.AppendFormat("内部クエリ:{0}", ex.InternalQuery).AppendLine()
            sb.AppendFormat("内部クエリ内カーソル位置:{0}", ex.InternalPosition).AppendLine()
        End If
        ' The remaining fields are written even when empty, which keeps the message layout fixed.
        sb.AppendFormat("スキーマ:{0}", ex.SchemaName).AppendLine()
        sb.AppendFormat("テーブル名:{0}", ex.TableName).AppendLine()
        sb.AppendFormat("列名:{0}", ex.ColumnName).AppendLine()
        sb.AppendFormat("制約名：{0}", ex.ConstraintName).AppendLine()
        sb.AppendFormat("データ型:{0}.", ex.DataTypeName).AppendLine()
        sb.AppendFormat("ストアドのスタックトレース:{0}.", ex.Where).AppendLine()
        Return sb.ToString()
    End Function

End Class

Imports System.IO
Imports System.Text
Imports DravaLia.DataAccess
Imports DravaLia.EnumType
Imports DravaLia.Exceptions
Imports Npgsql
Imports Xunit

''' <summary>
''' Jobs of DataBaseManagerPostgres against the local PostgreSQL named by the SC_PG* variables
''' (". .ci/services"). Each test starts from a fresh table t007_item.
''' </summary>
Public Class DataBaseManagerPostgresTests
    Implements IDisposable

    Private ReadOnly _db As DataBaseManagerPostgres

    Friend Shared Function CnnString(Optional password As String = Nothing) As String
        Return String.Format("Server={0};Port={1};Database={2};User Id={3};Password={4};",
            Environment.GetEnvironmentVariable("SC_PGHOST"), Environment.GetEnvironmentVariable("SC_PGPORT"),
            Environment.GetEnvironmentVariable("SC_PGDATABASE"), Environment.GetEnvironmentVariable("SC_PGUSER"),
            If(password, Environment.GetEnvironmentVariable("SC_PGPASSWORD")))
    End Function

    Friend Shared Function Connect() As DataBaseManagerPostgres
        Dim db As New DataBaseManagerPostgres()
        db.Open(CnnString())
        Return db
    End Function

    Public Sub New()
        _db = Connect()
        _db.ExecuteNonQuery("Drop Table If Exists t007_item", DbExecuteMode.MODE_SINGLE_SQL)
        _db.ExecuteNonQuery("Create Table t007_item (code varchar(10) Primary Key, qty integer, price numeric(10,2), note varchar(20))", DbExecuteMode.MODE_SINGLE_SQL)
        _db.ExecuteNonQuery("Insert Into t007_item Values ('A', 3, 12.50, 'x'), ('B', Null, Null, Null)", DbExecuteMode.MODE_SINGLE_SQL)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _db.ExecuteNonQuery("Drop Table If Exists t007_item", DbExecuteMode.MODE_SINGLE_SQL)
        _db.Dispose()
    End Sub

    Private Function Count(where As String) As Integer
        Using r = _db.ExecuteReader("Select Count(*) As cnt From t007_item Where " & where, DbExecuteMode.MODE_SINGLE_SQL)
            r.Read()
            Return r.ItemInt("cnt")
        End Using
    End Function

    <Fact>
    Public Sub OpenFailsWithWrongPassword()
        Using db As New DataBaseManagerPostgres()
            Dim ex = Assert.Throws(Of PostgresException)(Sub() db.Open(CnnString("wrong-password")))
            Assert.Equal("28P01", ex.SqlState)
        End Using
    End Sub

    <Fact>
    Public Sub ReaderGivesTypedValuesAndNulls()
        For Each preload In {True, False}
            _db.EmulatePreloadRead = preload
            Using r = _db.ExecuteReader("Select code, qty, price, note From t007_item Order By code", DbExecuteMode.MODE_SINGLE_SQL)
                Assert.True(r.HasRows)
                Assert.Equal(4, r.FieldCount)
                Assert.Equal("price", r.GetName(2))
                Assert.True(r.Read())
                Assert.Equal("A", r.ItemStr("CODE"))
                Assert.Equal(3, r.ItemInt("qty"))
                Assert.Equal(12.5D, r.ItemDec("price"))
                Assert.True(r.Read())
                Assert.Equal("", r.ItemStr("note"))
                Assert.Equal(-1, r.ItemInt("qty", -1))
                Assert.Null(r.ItemDecNull("price"))
                Assert.Null(r.ItemIntNull("qty"))
                Assert.False(r.Read())
            End Using
            ' Duplicate column names throw, and the connection stays usable for the next command.
            Assert.Throws(Of ArgumentException)(Function() _db.ExecuteReader("Select code As x, qty As x From t007_item", DbExecuteMode.MODE_SINGLE_SQL))
            Assert.Equal(2, Count("True"))
        Next
    End Sub

    <Fact>
    Public Sub ExecuteBindsSingleAndArrayValues()
        ' A caller's mode name (006 uses Bind) must bind like MODE_SINGLE_SQL.
        _db.AddBindInfo(New List(Of SqlBindInfo) From {New SqlBindInfo(":P_qty", 7), New SqlBindInfo(":P_note", Nothing)})
        Assert.Equal(2, _db.ExecuteNonQuery("Update t007_item Set qty = :P_qty, note = :P_note", DbExecuteMode.Bind))
        Assert.Equal(2, Count("qty = 7 And note Is Null"))

        For i = 1 To 3
            _db.AddBindArrayInfo(":P_code", "N" & i)
            _db.AddBindArrayInfo(":P_price", i * 1.5D)
        Next
        Assert.Equal(3, _db.ExecuteNonQuery("Insert Into t007_item (code, price) Values (:P_code, :P_price)", DbExecuteMode.MODE_BIND_ARRAY_SQL))
        Assert.Equal(1, Count("code = 'N3' And price = 4.5"))
    End Sub

    <Fact>
    Public Sub TransactionsCommitRollbackAndSavepoint()
        _db.BeginTransaction()
        _db.ExecuteNonQuery("Delete From t007_item", DbExecuteMode.MODE_SINGLE_SQL)
        _db.Rollback()
        Assert.False(_db.IsTransaction)
        Assert.Equal(2, Count("True"))

        _db.BeginTransaction()
        _db.ExecuteNonQuery("Delete From t007_item Where code = 'A'", DbExecuteMode.MODE_SINGLE_SQL)
        _db.Save("sp1")
        _db.ExecuteNonQuery("Delete From t007_item Where code = 'B'", DbExecuteMode.MODE_SINGLE_SQL)
        _db.Rollback("sp1")
        _db.Commit()
        Using other = Connect()
            Using r = other.ExecuteReader("Select code From t007_item", DbExecuteMode.MODE_SINGLE_SQL)
                Assert.True(r.Read())
                Assert.Equal("B", r.ItemStr("code"))
                Assert.False(r.Read())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SavingAgainReplacesTheSavepoint()
        ' Each UseSave statement saves the same savepoint again.
        _db.BeginTransaction()
        For Each code In {"A", "B"}
            _db.UseSave = True
            _db.ExecuteNonQuery("Update t007_item Set qty = 1 Where code = '" & code & "'", DbExecuteMode.MODE_SINGLE_SQL)
        Next
        _db.Commit()
        Assert.Equal(2, Count("qty = 1"))
        _db.BeginTransaction()
        For Each code In {"A", "B"}
            _db.Save("sp1")
            _db.ExecuteNonQuery("Delete From t007_item Where code = '" & code & "'", DbExecuteMode.MODE_SINGLE_SQL)
        Next
        ' A second save under the same name replaces the first, so one release leaves none behind.
        _db.ExecuteNonQuery("Release Savepoint sp1", DbExecuteMode.MODE_SINGLE_SQL)
        Assert.Equal("3B001", Assert.Throws(Of PostgresException)(Sub() _db.Rollback("sp1")).SqlState)
        _db.Rollback()
    End Sub

    <Fact>
    Public Sub LockExecuteReturnsFalseWhileRowIsHeld()
        Dim lockSql = "Select * From t007_item Where code = 'A' For Update Nowait"
        Using other = Connect()
            other.BeginTransaction()
            other.ExecuteReader(lockSql, DbExecuteMode.MODE_SINGLE_SQL).Dispose()
            Assert.False(_db.ExecuteLockNonQuery(lockSql, DbExecuteMode.MODE_SINGLE_SQL))
            Dim reader As AbstractDataReader = Nothing
            Assert.False(_db.ExecuteLockReader(lockSql, DbExecuteMode.MODE_SINGLE_SQL, reader))
            Assert.Null(reader)
            other.Commit()
        End Using
        Assert.True(_db.ExecuteLockNonQuery(lockSql, DbExecuteMode.MODE_SINGLE_SQL))
    End Sub

    <Fact>
    Public Sub ServerDateAndTime()
        Dim dt = _db.GetSysDateTime(True)
        Assert.Matches("^\d{4}/\d{2}/\d{2} \d{2}:\d{2}:\d{2}$", dt)
        Assert.Matches("^\d{14}$", _db.GetSysDateTime(False))
        Assert.Equal(dt.Substring(0, 10).Replace("/", ""), _db.GetSysDate(False))
        Assert.Matches("^\d{2}:\d{2}:\d{2}$", _db.GetSysTime(True))
    End Sub

    <Fact>
    Public Sub SqlLogIsAppendedToFile()
        Dim dir = Path.Combine(Path.GetTempPath(), "t007_log_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        _db.SqlLogExportMode = AbstractDataBaseManager.SqlLogExportModeList.FileAppend
        _db.SqlLogFilePath = dir
        _db.SqlLogFileName = "sql.log"
        Count("code = 'A'")
        Count("code = 'B'")
        _db.SqlLogExportMode = AbstractDataBaseManager.SqlLogExportModeList.None
        Dim text = File.ReadAllText(_db.SqlLogFileFullPath, Encoding.GetEncoding("shift_jis"))
        File.Delete(_db.SqlLogFileFullPath)
        Directory.Delete(dir, True)
        Assert.Contains("Where code = 'A'", text)
        Assert.Contains("Where code = 'B'", text)
    End Sub

    <Fact>
    Public Sub ServerErrorsAreMapped()
        Assert.Throws(Of DataAccessUniqueException)(
            Function() _db.ExecuteNonQuery("Insert Into t007_item (code) Values ('A')", DbExecuteMode.MODE_SINGLE_SQL))
        Dim ex = Assert.Throws(Of DataAccessBaseException)(
            Function() _db.ExecuteReader("Selec code From t007_item", DbExecuteMode.MODE_SINGLE_SQL))
        Assert.Contains("42601", ex.Message)
        Assert.Contains("Selec code From t007_item", ex.ExportSqlString())
        Assert.Contains("クエリ内カーソル位置:1", ex.ExportSqlString())
    End Sub

End Class

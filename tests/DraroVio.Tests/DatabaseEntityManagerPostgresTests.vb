Imports DravaLia.DataAccess
Imports DravaLia.EnumType
Imports DravaLia.Exceptions
Imports Xunit

''' <summary>
''' DatabaseEntityManagerPostgres used the way 005/006 build their m_hanyo_m managers on it, over
''' a table t007_hanyo_m of the same kind.
''' </summary>
Public Class DatabaseEntityManagerPostgresTests
    Implements IDisposable

    Public Class HanyoEntity
        Public Property HanyoCode As String
        Public Property HanyoKey As Decimal
        Public Property HanyoKeyToString As String
        Public Property Naiyo1Char As String
        Public Property Naiyo1Number As Decimal?
    End Class

    Public Class HanyoManager
        Inherits DatabaseEntityManagerPostgres(Of HanyoEntity)

        Private ReadOnly _db As AbstractDataBaseManager

        Public Sub New(db As AbstractDataBaseManager)
            _db = db
        End Sub

        Public Function ReadEntityKey(hanyoCode As String, isLock As Boolean) As List(Of HanyoEntity)
            Dim sql As New SqlBuilder()
            sql.AddSqlLine("Select * From t007_hanyo_m")
            sql.AddSqlBind(" Where hanyo_code = ", ":P_hanyo_code", hanyoCode)
            sql.AddSqlLine(" Order By hanyo_key")
            AppendLockSql(sql, isLock)
            Return MyCreateEntityList(sql)
        End Function

        Protected Overrides Function GetDatabaseManager() As AbstractDataBaseManager
            Return _db
        End Function

        Protected Overrides Function GetMyTableNmae() As String
            Return "t007_hanyo_m"
        End Function

        Protected Overrides Sub ReadEntitySql(entity As Object, ByRef sql As SqlBuilder)
        End Sub

        Protected Overrides Sub ReadEntityWrite(entity As Object, reader As AbstractDataReader)
            Dim e = CType(entity, HanyoEntity)
            e.HanyoCode = reader.ItemStr(0)
            e.HanyoKey = reader.ItemDec(1, 0)
            e.Naiyo1Char = reader.ItemStr(2)
            e.Naiyo1Number = reader.ItemDecNull(3)
        End Sub
    End Class

    Private ReadOnly _db As DataBaseManagerPostgres = DataBaseManagerPostgresTests.Connect()

    Public Sub New()
        _db.ExecuteNonQuery("Drop Table If Exists t007_hanyo_m", DbExecuteMode.MODE_SINGLE_SQL)
        _db.ExecuteNonQuery("Create Table t007_hanyo_m (hanyo_code varchar(64), hanyo_key numeric, naiyo1_char varchar(100), naiyo1_number numeric, Primary Key (hanyo_code, hanyo_key))", DbExecuteMode.MODE_SINGLE_SQL)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _db.ExecuteNonQuery("Drop Table If Exists t007_hanyo_m", DbExecuteMode.MODE_SINGLE_SQL)
        _db.Dispose()
    End Sub

    <Fact>
    Public Sub InsertReadUpdateAndLock()
        Dim mgr As New HanyoManager(_db)
        Assert.Equal(3, mgr.InsertEntityList(New List(Of HanyoEntity) From {
            New HanyoEntity With {.HanyoCode = "C", .HanyoKey = 1, .Naiyo1Char = "one", .Naiyo1Number = 10},
            New HanyoEntity With {.HanyoCode = "C", .HanyoKey = 2, .Naiyo1Char = "two"},
            New HanyoEntity With {.HanyoCode = "D", .HanyoKey = 1, .Naiyo1Char = "other"}}))

        Dim list = mgr.ReadEntityKey("C", False)
        Assert.Equal({"one", "two"}, list.Select(Function(e) e.Naiyo1Char))
        Assert.Equal(10D, list(0).Naiyo1Number)
        Assert.Null(list(1).Naiyo1Number)

        list(0).Naiyo1Char = "uno"
        list(0).Naiyo1Number = Nothing
        Assert.Equal(1, mgr.UpdateEntity(list(0)))
        list = mgr.ReadEntityKey("C", False)
        Assert.Equal({"uno", "two"}, list.Select(Function(e) e.Naiyo1Char))
        Assert.Null(list(0).Naiyo1Number)
        Assert.Equal("other", mgr.ReadEntityKey("D", False).Single().Naiyo1Char)

        _db.BeginTransaction()
        Assert.Equal(2, mgr.ReadEntityKey("C", True).Count)
        Using other = DataBaseManagerPostgresTests.Connect()
            Dim otherMgr As New HanyoManager(other)
            Assert.Throws(Of DataAccessLockException)(Function() otherMgr.ReadEntityKey("C", True))
            Assert.Single(otherMgr.ReadEntityKey("D", True))
        End Using
        _db.Commit()
    End Sub

End Class

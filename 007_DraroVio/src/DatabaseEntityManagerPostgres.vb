Imports System.Reflection
Imports DravaLia.DataAccess
Imports DravaLia.EnumType

''' <summary>
''' エンティティ操作基底クラス(PostgreSQL専用)
''' </summary>
''' <typeparam name="entityType">1行を表すエンティティクラス</typeparam>
''' <remarks>
''' Update/Insert の列は表の列定義から取り、下線と大小文字を除いて同名のエンティティのプロパティの値をバインドします。
''' </remarks>
Public MustInherit Class DatabaseEntityManagerPostgres(Of entityType)

    ''' <summary>
    ''' 利用するデータベースアクセスクラス
    ''' </summary>
    Protected MustOverride Function GetDatabaseManager() As AbstractDataBaseManager

    ''' <summary>
    ''' 対象テーブル名
    ''' </summary>
    Protected MustOverride Function GetMyTableNmae() As String

    ''' <summary>
    ''' エンティティのキーで1行を読むSQLを作成します。
    ''' </summary>
    Protected MustOverride Sub ReadEntitySql(entity As Object, ByRef sql As SqlBuilder)

    ''' <summary>
    ''' 読み取った1行をエンティティに書き込みます。
    ''' </summary>
    Protected MustOverride Sub ReadEntityWrite(entity As Object, reader As AbstractDataReader)

    ''' <summary>
    ''' SQLのバインド情報を設定して実行し、1行ごとにエンティティを作成します。
    ''' </summary>
    Protected Function MyCreateEntityList(sql As SqlBuilder) As List(Of entityType)
        Dim db As AbstractDataBaseManager = GetDatabaseManager()
        Dim list As New List(Of entityType)
        db.AddBindInfo(sql)
        Using reader As AbstractDataReader = db.ExecuteReader(sql.ToSql(), DbExecuteMode.MODE_SINGLE_SQL)
            While reader.Read()
                Dim entity As entityType = Activator.CreateInstance(Of entityType)()
                ReadEntityWrite(entity, reader)
                list.Add(entity)
            End While
        End Using
        Return list
    End Function

    ''' <summary>
    ''' 行ロックの句を付加します。
    ''' </summary>
    ''' <param name="wait">0:待たない(取れなければ DataAccessLockException)、それ以外:ロックが解放されるまで待つ</param>
    Protected Sub AppendLockSql(sql As SqlBuilder, isLock As Boolean, Optional wait As Integer = 0)
        If isLock Then
            sql.AddSqlLine(If(wait = 0, " For Update Nowait", " For Update"))
        End If
    End Sub

    ''' <summary>
    ''' 主キーの列を条件にエンティティの値で1行を更新します。
    ''' </summary>
    ''' <returns>処理行数</returns>
    Public Function UpdateEntity(entity As entityType) As Integer
        Dim keys As New List(Of String)
        Dim cols As Dictionary(Of String, PropertyInfo) = GetColumnProperties(keys)
        If keys.Count = 0 Then
            Throw New DravaLia.Exceptions.BaseException(GetMyTableNmae() & " に主キーがないため更新できません。")
        End If
        Dim sql As New SqlBuilder
        Dim binds As New List(Of SqlBindInfo)
        sql.AddSqlLine("Update " & GetMyTableNmae())
        Dim sep As String = " Set "
        For Each col In cols.Keys.Except(keys)
            sql.AddSqlLine(String.Format("{0}{1} = :P_{1}", sep, col))
            binds.Add(New SqlBindInfo(":P_" & col, cols(col).GetValue(entity, Nothing)))
            sep = "    ,"
        Next
        sep = " Where "
        For Each col In keys
            sql.AddSqlLine(String.Format("{0}{1} = :P_{1}", sep, col))
            binds.Add(New SqlBindInfo(":P_" & col, cols(col).GetValue(entity, Nothing)))
            sep = "   And "
        Next
        GetDatabaseManager().AddBindInfo(binds)
        Return GetDatabaseManager().ExecuteNonQuery(sql.ToSql(), DbExecuteMode.MODE_SINGLE_SQL)
    End Function

    ''' <summary>
    ''' エンティティを1件ずつ追加します。
    ''' </summary>
    ''' <returns>処理行数</returns>
    Public Function InsertEntityList(list As List(Of entityType)) As Integer
        Dim cols As Dictionary(Of String, PropertyInfo) = GetColumnProperties(New List(Of String))
        Dim sql As New SqlBuilder
        sql.AddSqlLine(String.Format("Insert Into {0} ({1})", GetMyTableNmae(), String.Join(", ", cols.Keys)))
        sql.AddSqlLine(String.Format("Values (:P_{0})", String.Join(", :P_", cols.Keys)))
        Dim res As Integer = 0
        For Each entity In list
            GetDatabaseManager().AddBindInfo(cols.Select(Function(c) New SqlBindInfo(":P_" & c.Key, c.Value.GetValue(entity, Nothing))).ToList())
            res += GetDatabaseManager().ExecuteNonQuery(sql.ToSql(), DbExecuteMode.MODE_SINGLE_SQL)
        Next
        Return res
    End Function

    ''' <summary>
    ''' 表の列のうちエンティティに同名のプロパティがあるものを列順に返し、主キーの列を keys に加えます。
    ''' </summary>
    Private Function GetColumnProperties(keys As List(Of String)) As Dictionary(Of String, PropertyInfo)
        Dim sql As New SqlBuilder
        sql.AddSqlLine("Select a.attname As column_name, Coalesce(a.attnum = Any(i.indkey), False) As is_key")
        sql.AddSqlLine("  From pg_attribute a")
        sql.AddSqlLine("  Left Join pg_index i On i.indrelid = a.attrelid And i.indisprimary")
        sql.AddSqlLine(" Where a.attrelid = Cast(:P_table_name As regclass) And a.attnum > 0 And Not a.attisdropped")
        sql.AddSqlLine(" Order By a.attnum")
        GetDatabaseManager().AddBindInfo(New List(Of SqlBindInfo) From {New SqlBindInfo(":P_table_name", GetMyTableNmae())})
        Dim cols As New Dictionary(Of String, PropertyInfo)
        Using reader As AbstractDataReader = GetDatabaseManager().ExecuteReader(sql.ToSql(), DbExecuteMode.MODE_SINGLE_SQL)
            While reader.Read()
                Dim col As String = reader.ItemStr("column_name")
                Dim prop As PropertyInfo = GetType(entityType).GetProperty(col.Replace("_", ""), BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
                If prop IsNot Nothing Then
                    cols.Add(col, prop)
                End If
                If CBool(reader.Item("is_key")) Then
                    keys.Add(col)
                End If
            End While
        End Using
        Return cols
    End Function

End Class

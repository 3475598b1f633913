' Runs database-wide and ad hoc operations through one MyDataBaseManager. These cover statistics
' maintenance, listing and truncating tables, small lookups of dates, sequence values and master
' keys, arbitrary SQL, and CSV export of a query. The connection comes either from the shared
' information or from the caller, and Dispose releases it. Long maintenance statements raise the
' command timeout and then call ClearProperties to restore the default. Lookups that find no row
' return an empty string, 0 or "0" instead of throwing.
Imports GetScInfoForAWS.DataAccess
Imports System.ComponentModel
Imports DravaLia
Imports DravaLia.DataAccess
Imports DravaLia.IO
Namespace Manager.DatabaseEntityManagerBase
    Public Class DbEntityManagerPub
        Implements IDisposable
        Private _sharedInfo As MyApplication.SharedInformation
        Private _myDatabase As MyDataBaseManager

        ''' <summary>
        ''' Uses the shared main connection; the other overload takes a connection chosen by the
        ''' caller, such as the second or third one kept for separate transactions.
        ''' </summary>
        Public Sub New(ByVal sInfo As MyApplication.SharedInformation)
            Me._sharedInfo = sInfo
            Me._myDatabase = sInfo.MyDatabase
        End Sub

        Public Sub New(ByVal sInfo As MyApplication.SharedInformation,
                        ByVal db As MyDataBaseManager)
            Me._sharedInfo = sInfo
            Me._myDatabase = db
        End Sub
        Public ReadOnly Property SharedInfo() As MyApplication.SharedInformation
            Get
                Return _sharedInfo
            End Get
        End Property

        Public ReadOnly Property MyDatabase() As MyDataBaseManager
            Get
                Return _myDatabase
            End Get
        End Property

        ''' <summary>
        ''' Calls Disposable on the database it holds. With the first constructor, that is the same
        ''' object SharedInformation.MyDatabase returns, so the shared connection is affected too. A
        ''' second call does nothing to the database, because the field has been cleared.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            _sharedInfo = Nothing
            If Not _myDatabase Is Nothing Then
                _myDatabase.Disposable()
                _myDatabase = Nothing
            End If
        End Sub

        '****************************************
        ' テーブルに関する処理
        '****************************************
        ''' <summary>
        ''' 統計情報更新を行う。
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public Sub GatherSchemaStats()
            Dim builder As New SqlBuilder

            ' VACUUM ANALYZE with no table name covers every table in the current database.
            ' PostgreSQL rejects VACUUM inside a transaction block, so this must run outside one.
            builder.AddSqlLine("VACUUM ANALYZE")
            ' Raised to 3600 only for this statement; ClearProperties puts the stored default back
            ' afterwards.
            MyDatabase.CommandTimeout = 3600
            MyDatabase.ExecuteNonQuery(builder.ToSql, DravaLia.EnumType.DbExecuteMode.Update)
            MyDatabase.ClearProperties()
        End Sub

        ''' <summary>
        ''' 指定テーブルの統計情報更新を行う。
        ''' </summary>
        ''' <remarks>
        ''' スケジュールを機械的に登録
        ''' </remarks>
        Public Sub GatherTableStats(ByVal tabName As String)
            Dim builder As New SqlBuilder

            builder.AddSqlLine("VACUUM ANALYZE " & tabName)
            MyDatabase.CommandTimeout = 3600
            ' Line breaks in the built SQL are turned into spaces, so the statement is sent as a
            ' single line.
            MyDatabase.ExecuteNonQuery(builder.ToSql.Replace(vbCrLf, " "), DravaLia.EnumType.DbExecuteMode.Update)
            MyDatabase.ClearProperties()
        End Sub

        Public Function GetTableNames() As List(Of String)
            Dim result As New List(Of String)
            Dim builder As New SqlBuilder

            builder.AddSqlLine("Select TABLE_NAME")
            builder.AddSqlLine("  From USER_TABLES")
            builder.AddSqlLine(" Order By")
            builder.AddSqlLine("       TABLE_NAME")
            MyDatabase.AddBindInfo(builder)
            Using dataReader As AbstractDataReader = MyDatabase.ExecuteReader(builder.ToSql, DravaLia.EnumType.DbExecuteMode.Reader)
                ' An empty result returns the empty list at once; otherwise the names arrive in
                ' alphabetical order.
                If Not (dataReader.HasRows) Then
                    Return result
                End If
                Do While dataReader.Read
                    result.Add(dataReader.ItemStr("TABLE_NAME"))
                Loop
            End Using
            Return result
        End Function

        Public Function TruncateTable(ByVal tblName As String) As Integer
            Dim builder As New SqlBuilder

            builder.Clear()
            builder.AddSqlLine("Truncate Table " & tblName)
            ' Returns the count reported by ExecuteNonQuery.
            Return MyDatabase.ExecuteNonQuery(builder.ToSql, DravaLia.EnumType.DbExecuteMode.Update)
        End Function
        ''' <summary>
        ''' 出荷場情報　荷出日を取得する。
        ''' </summary>
        Public Function GetHakoDate() As String
            Dim builder As New SqlBuilder
            Dim ret As String
            builder.AddSqlLine("select okurijo_hako_date")
            builder.AddSqlLine("from l_okurijo_hako")
            ' Picks the newest row by date, with the later time winning among rows on the same
            ' date; only that row's date is returned.
            builder.AddSqlLine("order by okurijo_hako_date desc,okurijo_hako_time desc")
            builder.AddSqlLine("offset 0")
            builder.AddSqlLine("limit 1")
            MyDatabase.AddBindInfo(builder)
            Using dataReader As AbstractDataReader = MyDatabase.ExecuteReader(builder.ToSql, DravaLia.EnumType.DbExecuteMode.Reader)
                ' An empty table yields an empty string rather than Nothing.
                If Not (dataReader.HasRows) Then
                    ret = String.Empty
                    Return ret
                End If
                dataReader.Read()
                ret = dataReader.ItemStr("okurijo_hako_date")
            End Using
            Return ret
        End Function

        ''' <summary>
        ''' 引数に指定されたSQLの実行結果がある場合、Trueを返す。
        ''' </summary>
        Public Function HasRowBySql(ByVal sql As String) As Boolean
            ' Only HasRows is checked; no row is ever read.
            Using dataReader As AbstractDataReader = MyDatabase.ExecuteReader(sql, DravaLia.EnumType.DbExecuteMode.Update)
                If Not (dataReader.HasRows) Then
                    Return False
                Else
                    Return True
                End If

            End Using
        End Function
        ''' <summary>
        ''' 引数に指定されたSQLを実行する。
        ''' </summary>
        Public Sub ExecuteSql(ByVal sql As String)
            ' The affected-row count is discarded.
            Dim retVal As Integer = MyDatabase.ExecuteNonQuery(sql, DravaLia.EnumType.DbExecuteMode.Update)
        End Sub
        ''' <summary>
        ''' 出荷場情報　発生日（入荷予定日）を取得する。
        ''' </summary>
        Public Function GetAcceptDate() As String
            Dim builder As New SqlBuilder
            Dim ret As String
            ' DISTINCT collapses repeated dates. If rows hold different dates, the first one the
            ' reader returns is used, and that order is not fixed.
            builder.AddSqlLine("SELECT distinct accept_date")
            builder.AddSqlLine("  FROM m_eigyosho")

            MyDatabase.AddBindInfo(builder)
            Using dataReader As AbstractDataReader = MyDatabase.ExecuteReader(builder.ToSql, DravaLia.EnumType.DbExecuteMode.Reader)
                If Not (dataReader.HasRows) Then
                    ret = String.Empty
                    Return ret
                End If
                dataReader.Read()
                ret = dataReader.ItemStr("accept_date")
            End Using
            Return ret
        End Function
        ''' <summary>
        ''' シーケンスから、次の値を取得する。
        ''' </summary>
        ''' <param name="seqName">シーケンス名称</param>
        ''' <returns>次の値</returns>
        Public Function GetNextSequence(ByVal seqName As String) As Integer
            Dim builder As New SqlBuilder

            ' nextval advances the sequence on every call, even when the value is never used; the
            ' name is placed inside a quoted literal.
            builder.AddSqlLine("SELECT nextval('" & seqName & "') AS VAL")
            Dim returnValue As Integer
            Using dataReader As AbstractDataReader = MyDatabase.ExecuteReader(builder.ToSql, DravaLia.EnumType.DbExecuteMode.Reader)
                If dataReader.HasRows Then
                    dataReader.Read()
                    returnValue = dataReader.ItemInt("VAL")
                End If
            End Using

            ' Stays 0 when no row comes back.
            Return returnValue
        End Function
        ''' <summary>
        ''' 汎用マスタの指定キーの最大値を取得する。
        ''' </summary>
        ''' <param name="strHanyoCode">対象汎用コード</param>
        ''' <returns>キーの最大値</returns>
        ''' <remarks></remarks>
        Public Function GetMaxHanyoKey(ByVal strHanyoCode As String) As String
            Dim builder As New SqlBuilder
            Dim hanyoKey As String

            ' "0" is returned only when the reader has no rows.
            hanyoKey = "0"
            builder.AddSqlLine("SELECT max(hanyo_key) as maxKey")
            builder.AddSqlLine("  FROM m_hanyo_m")
            builder.AddSqlBind(" WHERE hanyo_code = ", ":P_HANYO_CODE", strHanyoCode)

            MyDatabase.AddBindInfo(builder)
            Using dataReader As AbstractDataReader = MyDatabase.ExecuteReader(builder.ToSql, DravaLia.EnumType.DbExecuteMode.Reader)
                If Not (dataReader.HasRows) Then
                    Return hanyoKey
                End If

                dataReader.Read()
                '************************
                ' キーの最大値を取得
                '************************
                hanyoKey = dataReader.ItemStr("maxKey")
            End Using
            Return hanyoKey
        End Function

        Public Sub OutputCsvBySql(ByVal path As String, ByVal sql As String, Optional ByVal head As Boolean = False)
            Using dataReader As AbstractDataReader = MyDatabase.ExecuteReader(sql, DravaLia.EnumType.DbExecuteMode.Reader)
                Using writer As New ExportCsvWriter
                    writer.IsEncircle = False
                    ' The file is opened before the row check, so a query with no rows still
                    ' produces the file, without a header even when head is True.
                    writer.Open(path, False)

                    If Not dataReader.HasRows Then
                        Return
                    End If

                    ' ヘッダー行を出力
                    If head Then
                        ' Header fields are the result's column names, in select order.
                        For i As Integer = 0 To dataReader.FieldCount - 1
                            writer.WriteFieldAppend(dataReader.GetName(i).ToString)
                        Next
                        writer.WriteFieldEnd()
                    End If

                    Do While dataReader.Read()
                        For i As Integer = 0 To dataReader.FieldCount - 1
                            ' Each column is read as text through ItemStr, and WriteFieldEnd
                            ' closes the line after the last column.
                            writer.WriteFieldAppend(dataReader.ItemStr(i))
                        Next
                        writer.WriteFieldEnd()
                    Loop
                End Using
            End Using

        End Sub
    End Class
End Namespace

' Reads rows of the M_HANYO_M general-purpose master table and returns them as the caller's entity
' type. Each method builds a parameterised SELECT in a SqlBuilder, filtering on HANYO_CODE and in
' some cases also on KEY1_CHAR to KEY3_CHAR. Where a method takes isLock, it passes the builder to
' the base AppendLockSql after the WHERE clause and any sort are complete. Most methods register
' the bind values through AddBindInfo before the rows are fetched. Single-row reads return the
' first match or Nothing, and list reads differ in whether no match gives an empty list or
' Nothing.
Imports GetScInfoForAWS.DataAccess
Imports GetScInfoForAWS.MyApplication
Imports DravaLia
Imports DravaLia.DataAccess
Namespace Manager.DatabaseEntityManager
    ''' <summary>
    ''' M_HANYO_Mテーブルのデータベース操作を行うフレームワーク  <br/>
    ''' </summary>
    Public Class MHanyoMDbManager(Of entityType As {New, Intfs.DatabaseEntity.IMHanyoMDbEntity})
        Inherits Manager.DatabaseEntityManagerBase.MHanyoMDbManagerBase(Of entityType)

        ''' <summary>
        ''' Takes only the shared information; the second overload also hands a specific
        ''' MyDataBaseManager to the base, for example one of the extra connections.
        ''' </summary>
        Sub New(ByVal sInfo As SharedInformation)
            MyBase.New(sInfo)
        End Sub
        Sub New(ByVal sInfo As SharedInformation, ByVal db As MyDataBaseManager)
            MyBase.New(sInfo, db)
        End Sub
        ''' <summary>
        ''' 指定した汎用区分の軽減コード[Naiyo1Char]項目のデータを取得します
        ''' </summary>
        Public Function ReadKeisyo(ByVal hanyoCode As String) As List(Of entityType)

            Dim builder As New SqlBuilder
            Dim result As New List(Of entityType)

            builder.Clear()
            builder.AddSqlLine("SELECT")
            ' Only NAIYO1_CHAR is selected, so every other property of the returned entities keeps
            ' its constructor default.
            builder.AddSqlLine("    NAIYO1_CHAR")

            builder.AddSqlLine("From")
            builder.AddSqlLine("    M_HANYO_M")

            builder.AddSqlLine("WHERE")
            ' hanyoCode travels as the bind parameter :P_HANYO_CODE rather than as text pasted
            ' into the SQL.
            builder.AddSqlBind("    HANYO_CODE = ", ":P_HANYO_CODE", hanyoCode)

            ' Registers the builder's bind values with the database before ExecuteReader runs the
            ' SQL text.
            MyDatabase.AddBindInfo(builder)

            Using dataReader As AbstractDataReader = MyDatabase.ExecuteReader(builder.ToSql, DravaLia.EnumType.DbExecuteMode.Reader)

                ' Each matching row yields one entity; no match leaves the list empty, not
                ' Nothing.
                While dataReader.Read()
                    Dim ent As New entityType

                    ent.Naiyo1Char = dataReader.ItemStr("NAIYO1_CHAR")
                    result.Add(ent)

                End While

            End Using

            Return result

        End Function
        ''' <summary>
        ''' 指定した汎用マスタの
        ''' NAIYO1_CHARの値を取得します。
        ''' </summary>
        Public Function ReadEntityKeisyo(ByVal hanyoCode As String) As List(Of entityType)

            ' Builds the same query as ReadKeisyo and fills the entities the same way; only the
            ' builder syntax differs.
            Dim builder As New SqlBuilder
            Dim result As New List(Of entityType)

            With builder
                .Clear()
                .AddSqlLine("SELECT")
                .AddSqlLine("    NAIYO1_CHAR")

                .AddSqlLine("FROM")
                .AddSqlLine("    M_HANYO_M")

                .AddSqlLine("WHERE")
                .AddSqlBind("    HANYO_CODE = ", ":P_HANYO_CODE", hanyoCode)

            End With

            MyDatabase.AddBindInfo(builder)
            Using dataReader As AbstractDataReader = MyDatabase.ExecuteReader(builder.ToSql, DravaLia.EnumType.DbExecuteMode.Reader)
                While dataReader.Read()
                    Dim ent As New entityType

                    ent.Naiyo1Char = dataReader.ItemStr("NAIYO1_CHAR")
                    result.Add(ent)

                End While
            End Using

            Return result

        End Function

        ''' <summary>
        ''' 指定した条件一致する汎用マスタの
        ''' 時刻区分汎用マスタを返します。
        ''' </summary>
        Public Function ReadEntityTimeKbn(ByVal hanyoCode As String, _
                                          ByVal key1Char As String, ByVal isLock As Boolean) As entityType

            Dim builder As New SqlBuilder

            With builder
                .Clear()
                .AddSqlLine("SELECT")
                .AddSqlLine("    *")

                .AddSqlLine("FROM")
                .AddSqlLine("    M_HANYO_M")

                .AddSqlLine("WHERE")
                .AddSqlBind("    HANYO_CODE = ", ":P_HANYO_CODE", hanyoCode)

                .AddSqlLine("AND")
                .AddSqlBind("    KEY1_CHAR = ", ":P_KEY1_CHAR", key1Char)

            End With

            ' isLock is forwarded, together with 0, to AppendLockSql once the WHERE clause is
            ' complete.
            AppendLockSql(builder, isLock, 0)

            MyDatabase.AddBindInfo(builder)

            ' There is no ORDER BY, so when several rows share HANYO_CODE and KEY1_CHAR, the
            ' database decides which row comes first.
            Dim resultList As List(Of entityType) = MyCreateEntityList(builder)
            ' No match returns Nothing, so callers must check for it before using the result.
            If resultList.Count = 0 Then
                Return Nothing
            End If

            ' 最初の行の内容をここで取得したいエンティティにセットする
            Return resultList.First
        End Function
        ''' <summary>
        ''' 指定した条件一致する汎用マスタの
        ''' 時刻区分汎用マスタを返します。
        ''' </summary>
        Public Function ReadEntitySizeCode(ByVal HanyoCode As String, _
                                        ByVal Key1 As String, _
                                        ByVal Key2 As String, _
                                        ByVal Key3 As String, ByVal isLock As Boolean) As entityType

            Dim builder As New SqlBuilder

            With builder
                .Clear()
                .AddSqlLine("SELECT")
                .AddSqlLine("    *")
                .AddSqlLine("FROM")
                .AddSqlLine("    M_HANYO_M")

                .AddSqlBind("WHERE HANYO_CODE = ", ":P_HANYO_CODE", HanyoCode)
                .AddSqlBind("AND   KEY1_CHAR = ", ":P_KEY1_CHAR", Key1)
                ' Key2 and Key3 pass an extra True to AddSqlBind that HanyoCode and Key1 do not.
                .AddSqlBind("AND   KEY2_CHAR = ", ":P_KEY2_CHAR", Key2, True)
                .AddSqlBind("AND   KEY3_CHAR = ", ":P_KEY3_CHAR", Key3, True)
            End With

            AppendLockSql(builder, isLock, 0)
            MyDatabase.AddBindInfo(builder)

            Dim resultList As List(Of entityType) = MyCreateEntityList(builder)
            If resultList.Count = 0 Then
                Return Nothing
            End If

            ' 最初の行の内容をここで取得したいエンティティにセットする
            Return resultList.First

        End Function
        ''' <summary>
        ''' 指定した区分に該当する汎用マスタのデータを返します
        ''' </summary>
        Public Function ReadEntityUseVbBarcode(ByVal hanyoCode As String) As entityType
            Dim builder As New SqlBuilder

            With builder
                .Clear()
                .AddSqlLine("SELECT")
                .AddSqlLine("    *")

                .AddSqlLine("FROM")
                .AddSqlLine("    M_HANYO_M")

                .AddSqlLine("WHERE")
                ' Filters on HANYO_CODE alone, so when several rows exist under that code, only
                ' the first one returned is used.
                .AddSqlBind("    HANYO_CODE = ", ":P_HANYO_CODE", hanyoCode)
            End With

            Dim resultList As List(Of entityType) = MyCreateEntityList(builder)
            If resultList.Count = 0 Then
                Return Nothing
            End If

            ' 最初の行の内容をここで取得したいエンティティにセットする
            Return resultList.First
        End Function
        ''' <summary>
        ''' 荷物試合中区分により、
        ''' 荷物種別マスタを返します。
        ''' </summary>
        Public Overridable Function ReadEntityOkurijoSyubetsu(ByVal OkurijoType As String, ByVal isLock As Boolean) As List(Of entityType)
            Dim builder As New SqlBuilder

            With builder
                .Clear()
                .AddSqlLine("SELECT ")
                .AddSqlLine("    OS.* ")
                .AddSqlLine("FROM ")
                ' Self-join in which OS rows are OKURIJO_SYUBETU entries and US rows are entries
                ' under the given code. An OS row is returned when a US row has the same KEY1_CHAR
                ' and NAIYO4_CHAR '1'. For example, if the given code has key A flagged '1' and
                ' key B flagged '0', only the OKURIJO_SYUBETU row keyed A comes back. If several
                ' US rows share that key, the OS row repeats once per match.
                .AddSqlLine("    M_HANYO_M OS ,")
                .AddSqlLine("    M_HANYO_M US ")
                .AddSqlLine("WHERE ")
                .AddSqlLine("    OS.key1_char = US.key1_char ")
                .AddSqlLine("AND US.naiyo4_char = '1' ")

                .AddSqlBind("AND OS.hanyo_code = ", ":P_hanyo_code_os", "OKURIJO_SYUBETU")
                .AddSqlBind("AND US.hanyo_code = ", ":P_hanyo_code_us", OkurijoType)
            End With

            ' The sort is appended before the lock clause, so the lock text is the last part of
            ' the statement.
            AppendSortSql(builder)

            AppendLockSql(builder, isLock, 0)

            ' Returns the list as built, which is empty when nothing matches, unlike the two list
            ' reads below.
            Return MyCreateEntityList(builder)
        End Function


        ''' <summary>
        ''' 指定した条件に一致する汎用マスタの一覧を返します。
        ''' </summary>
        Public Function ReadEntitySyukaExpPattern(ByVal HanyoCode As String, _
                                        ByVal Key1 As String, ByVal isLock As Boolean) As List(Of entityType)

            Dim builder As New SqlBuilder

            With builder
                .Clear()
                .AddSqlLine("SELECT")
                .AddSqlLine("    *")
                .AddSqlLine("FROM")
                .AddSqlLine("    M_HANYO_M")

                .AddSqlBind("WHERE HANYO_CODE = ", ":P_HANYO_CODE", HanyoCode)
                .AddSqlBind("AND   KEY1_CHAR = ", ":P_KEY1_CHAR", Key1)
            End With

            AppendLockSql(builder, isLock, 0)
            MyDatabase.AddBindInfo(builder)

            Dim resultList As List(Of entityType) = MyCreateEntityList(builder)
            ' No match returns Nothing rather than an empty list, so callers must test for Nothing
            ' before looping.
            If resultList.Count = 0 Then
                Return Nothing
            End If

            ' 結果を返却
            Return resultList

        End Function
        ''' <summary>
        ''' 荷主別サイズ情報で用いる汎用マスタを取得する
        ''' </summary>
        Public Function ReadEntityCustomer(ByVal HanyoCode As String, _
                                           ByVal Key1 As String, ByVal isLock As Boolean) As List(Of entityType)
            ' Runs the same query as ReadEntitySyukaExpPattern and also returns Nothing when
            ' nothing matches.
            Dim builder As New SqlBuilder

            With builder
                .Clear()
                .AddSqlLine("SELECT")
                .AddSqlLine("    *")
                .AddSqlLine("FROM")
                .AddSqlLine("    M_HANYO_M")

                .AddSqlBind("WHERE HANYO_CODE = ", ":P_HANYO_CODE", HanyoCode)
                .AddSqlBind("AND   KEY1_CHAR = ", ":P_KEY1_CHAR", Key1)
            End With

            AppendLockSql(builder, isLock, 0)
            MyDatabase.AddBindInfo(builder)

            Dim resultList As List(Of entityType) = MyCreateEntityList(builder)

            If resultList.Count = 0 Then
                Return Nothing
            End If

            Return resultList

        End Function

    End Class

End Namespace

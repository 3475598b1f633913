' Reads, deletes and bulk-loads rows of the m_hanyo_m table for an entity type that implements
' IMHanyoMDbEntity. Each read builds its SELECT in a SqlBuilder and appends the ORDER BY from
' AppendSortSql: subclass columns from AppendSortField, then hanyo_code and hanyo_key. It then
' adds the inherited lock clause when asked and passes the builder to the inherited
' MyCreateEntityList. ReadEntityWrite fills an entity from a row by column position through
' ColIndex. ImportEntities drives bulk loading: ExportCsv writes the entities to CSV in that same
' column order, ImportCsv runs psql's \copy on the file, and ReadRecordCount then reports the
' table's row count. CSV field order, ColIndex and the table's column order must therefore agree.
Option Explicit On
Option Strict On

Imports SmartCatTools.DataAccess
Imports SmartCatTools.Intfs.DatabaseEntity
Imports SmartCatTools.MyApplication
Imports SmartCatTools.Utility
Imports DravaLia.DataAccess
Imports DravaLia.EnumType
Imports DravaLia.Manager
Imports DraroVio

Namespace Manager.DatabaseEntityManagerBase
''' <summary>
'''     汎用マスタテーブルの操作を行うクラスの基底クラスです.
''' </summary>
''' <typeparam name="entityType"> 汎用マスタテーブルのエンティティクラス </typeparam>
Public Class MHanyoMDbManagerBase(Of entityType As {New, IMHanyoMDbEntity}) _
    : Inherits DbEntityManagerBase(Of entityType)
    ''' <summary>
    '''     汎用マスタテーブルを操作するオブジェクトを作成します.
    ''' </summary>
    ''' <param name="sInfo">  </param>
    Public Sub New(ByVal sInfo As SharedInformation)
        Call MyBase.New(sInfo)
    End Sub

    ''' <summary>
    '''     汎用マスタテーブルを操作するオブジェクトを作成します.
    ''' </summary>
    ''' <param name="sInfo">  </param>
    ''' <param name="db">  </param>
    Public Sub New(ByVal sInfo As SharedInformation, ByVal db As MyDataBaseManager)
        Call MyBase.New(sInfo, db)
    End Sub

    ''' <summary>
    '''     汎用マスタテーブルからデータを取得します.
    ''' </summary>
    ''' <returns> 汎用マスタテーブルのリスト </returns>
    Overridable Function ReadAllEntity() As List(Of entityType)
        Dim sql As New SqlBuilder

        sql.Clear()
        ' Returns every row of the table, ordered as AppendSortSql sets, and never locks.
        sql.AddSqlLine("Select * From m_hanyo_m")
        Call AppendSortSql(sql)
        Return MyCreateEntityList(sql)
    End Function

    ''' <summary>
    '''     汎用マスタテーブルからデータを取得します.
    ''' </summary>
    ''' <param name="sql"></param>
    ''' <returns> 汎用マスタテーブルのリスト </returns>
    Overridable Function ReadWhereEntity(sql As SqlBuilder) As List(Of entityType)
        ' The caller's builder is used as given, not cleared, and is changed by this call, so it
        ' should not be reused for another query. The select text goes in through AddSqlInst, and
        ' whatever the caller already put in the builder stays there.
        sql.AddSqlInst("Select * From m_hanyo_m")
        Call AppendSortSql(sql)
        Return MyCreateEntityList(sql)
    End Function

    ''' <summary>
    '''     主キーを条件に指定して汎用マスタテーブルからデータ取得します.
    ''' </summary>
    ''' <param name="hanyoCode"> HANYO_CODE </param>
    ''' <param name="isLock"> 行ロックを行う場合は True </param>
    ''' <returns> 汎用マスタテーブルのリスト </returns>
    Overridable Function ReadEntityKey(ByVal hanyoCode As String _
                                       , ByVal isLock As Boolean) _
        As List(Of entityType)
        Dim sql As New SqlBuilder

        sql.Clear()
        sql.AddSqlLine("Select * From m_hanyo_m")
        ' Only hanyo_code is bound, so the list holds every hanyo_key row under that code in sort
        ' order.
        sql.AddSqlBind(" Where hanyo_code = ", ":P_hanyo_code", hanyoCode)
        Call AppendSortSql(sql)
        ' Called after AppendSortSql so that any lock text it adds follows the ORDER BY; isLock
        ' False is passed through as is.
        Call AppendLockSql(sql, isLock)
        Return MyCreateEntityList(sql)
    End Function

    ''' <summary>
    '''     主キーを条件に指定して汎用マスタテーブルからデータ取得します.
    ''' </summary>
    ''' <param name="hanyoCode"> HANYO_CODE </param>
    ''' <param name="wait">
    ''' wait > 0 : キーが取れない間、待ち続ける。
    ''' wait = 0 : 待ちにならない
    ''' wait &lt; 0 : ピュアなSTARを嫌った時に行うロック処理
    ''' </param>
    ''' <returns> 汎用マスタテーブルのリスト </returns>
    Overridable Function ReadEntityKey(ByVal hanyoCode As String _
                                       , ByVal wait As Integer) _
        As List(Of entityType)
        Dim sql As New SqlBuilder

        sql.Clear()
        sql.AddSqlLine("Select * From m_hanyo_m")
        sql.AddSqlBind(" Where hanyo_code = ", ":P_hanyo_code", hanyoCode)
        Call AppendSortSql(sql)
        ' Unlike the isLock overload, this one always asks for a lock and passes wait through
        ' unchanged.
        Call AppendLockSql(sql, True, wait)
        Return MyCreateEntityList(sql)
    End Function

    ''' <summary>
    '''     主キーを条件に指定して汎用マスタテーブルからデータを削除します.
    ''' </summary>
    ''' <param name="hanyoCode"> HANYO_CODE </param>
    ''' <returns> 処理行数 </returns>
    Overridable Function DeleteEntityKey(ByVal hanyoCode As String) As Integer
        Dim sql As New SqlBuilder

        sql.Clear()
        sql.AddSqlLine("Delete From m_hanyo_m")
        sql.AddSqlBind(" Where hanyo_code = ", ":P_hanyo_code", hanyoCode)
        ' The bind value from AddSqlBind is registered with AddBindInfo before ExecuteNonQuery
        ' runs in Bind mode. Every hanyo_key row under the code is deleted, and the result is the
        ' row count reported, 0 when the code is absent.
        Call MyDatabase.AddBindInfo(sql)
        Return MyDatabase.ExecuteNonQuery(sql.ToSql, DbExecuteMode.Bind)
    End Function

    ''' <summary>
    '''     主キーを条件に指定して汎用マスタテーブルからデータ取得します.
    ''' </summary>
    ''' <param name="hanyoCode"> HANYO_CODE </param>
    ''' <param name="hanyoKey"> HANYO_KEY </param>
    ''' <param name="isLock"> 行ロックを行う場合は True </param>
    ''' <returns> 汎用マスタテーブルのリスト </returns>
    Overridable Function ReadEntityKey(ByVal hanyoCode As String _
                                       , ByVal hanyoKey As Decimal _
                                       , ByVal isLock As Boolean) _
        As entityType
        Dim sql As New SqlBuilder

        sql.Clear()
        sql.AddSqlLine("Select * From m_hanyo_m")
        sql.AddSqlBind(" Where hanyo_code = ", ":P_hanyo_code", hanyoCode)
        sql.AddSqlBind("   And hanyo_key = ", ":P_hanyo_key", hanyoKey)
        Call AppendSortSql(sql)
        Call AppendLockSql(sql, isLock)
        Dim lst As List(Of entityType) = MyCreateEntityList(sql)
        ' Both key columns are bound, so one row at most is expected. An empty result returns
        ' Nothing, the default of entityType. If several rows did come back, the first in sort
        ' order is used.
        If lst.Count = 0 Then
            Return Nothing
        End If
        Return lst.First()
    End Function

    ''' <summary>
    '''     主キーを条件に指定して汎用マスタテーブルからデータ取得します.
    ''' </summary>
    ''' <param name="hanyoCode"> HANYO_CODE </param>
    ''' <param name="hanyoKey"> HANYO_KEY </param>
    ''' <param name="wait">
    ''' wait > 0 : キーが取れない間、待ち続ける。
    ''' wait = 0 : 待ちにならない
    ''' wait &lt; 0 : ピュアなSTARを嫌った時に行うロック処理
    ''' </param>
    ''' <returns> 汎用マスタテーブルのリスト </returns>
    Overridable Function ReadEntityKey(ByVal hanyoCode As String _
                                       , ByVal hanyoKey As Decimal _
                                       , ByVal wait As Integer) _
        As entityType
        Dim sql As New SqlBuilder

        sql.Clear()
        sql.AddSqlLine("Select * From m_hanyo_m")
        sql.AddSqlBind(" Where hanyo_code = ", ":P_hanyo_code", hanyoCode)
        sql.AddSqlBind("   And hanyo_key = ", ":P_hanyo_key", hanyoKey)
        Call AppendSortSql(sql)
        ' Same as the isLock overload above, but it always locks and uses the given wait; no
        ' matching row gives Nothing.
        Call AppendLockSql(sql, True, wait)
        Dim lst As List(Of entityType) = MyCreateEntityList(sql)
        If lst.Count = 0 Then
            Return Nothing
        End If
        Return lst.First()
    End Function

    ''' <summary>
    '''     主キーを条件に指定して汎用マスタテーブルからデータを削除します.
    ''' </summary>
    ''' <param name="hanyoCode"> HANYO_CODE </param>
    ''' <param name="hanyoKey"> HANYO_KEY </param>
    ''' <returns> 処理行数 </returns>
    Overridable Function DeleteEntityKey(ByVal hanyoCode As String _
                                         , ByVal hanyoKey As Decimal) As Integer
        Dim sql As New SqlBuilder

        sql.Clear()
        sql.AddSqlLine("Delete From m_hanyo_m")
        sql.AddSqlBind(" Where hanyo_code = ", ":P_hanyo_code", hanyoCode)
        sql.AddSqlBind("   And hanyo_key = ", ":P_hanyo_key", hanyoKey)
        ' Deletes by the full key, so at most the one matching row is expected to go; the return
        ' value is the count ExecuteNonQuery reports.
        Call MyDatabase.AddBindInfo(sql)
        Return MyDatabase.ExecuteNonQuery(sql.ToSql, DbExecuteMode.Bind)
    End Function

    ''' <summary>
    ''' Zero-based column positions in a SELECT * on m_hanyo_m. ReadEntityWrite reads by these
    ''' positions, so adding, dropping or reordering table columns means changing this enum,
    ''' ReadEntityWrite and ExportCsv together.
    ''' </summary>
    Protected Enum ColIndex
        HanyoCode = 0
        HanyoKey = 1
        AddDateTime = 2
        UpdDateTime = 3
        Key1Char = 4
        Key2Char = 5
        Key3Char = 6
        Key1Number = 7
        Key2Number = 8
        Key3Number = 9
        Naiyo1Char = 10
        Naiyo2Char = 11
        Naiyo3Char = 12
        Naiyo4Char = 13
        Naiyo5Char = 14
        Naiyo1Number = 15
        Naiyo2Number = 16
        Naiyo3Number = 17
        Naiyo4Number = 18
        Naiyo5Number = 19
        Naiyo1Float = 20
        Naiyo2Float = 21
        Naiyo3Float = 22
        Naiyo4Float = 23
        Naiyo5Float = 24
        Naiyo1Kbn = 25
        Naiyo2Kbn = 26
        Naiyo3Kbn = 27
        Naiyo4Kbn = 28
        Naiyo5Kbn = 29
    End Enum

    ''' <summary>
    ''' Writes ORDER BY with the subclass's columns first and hanyo_code, hanyo_key last, so the
    ''' order is always fully fixed. For AppendSortField returning key1_char and key2_number, the
    ''' lines after Order By are key1_char, ,key2_number, ,hanyo_code and ,hanyo_key.
    ''' </summary>
    Protected Sub AppendSortSql(ByVal sql As SqlBuilder)
        sql.AddSqlLine(" Order By")

        Dim sortList As List(Of String) = AppendSortField()
        For i As Integer = 0 To sortList.Count - 1
            If i = 0 Then
                sql.AddSqlLine($"       {sortList(i)}")
            Else
                sql.AddSqlLine($"      ,{sortList(i)}")
            End If
        Next
        ' hanyo_code gets a leading comma only when sort fields came before it. With none, a space
        ' keeps the column aligned and avoids a comma right after ORDER BY.
        Dim space As String = ","
        If sortList.Count = 0 Then
            space = " "
        End If
        sql.AddSqlLine("      " & space & "hanyo_code")
        sql.AddSqlLine("      ,hanyo_key")
    End Sub

    Protected Overrides Sub ReadEntitySql(ByVal entity As Object _
                             , ByRef sql As SqlBuilder)
        ' The entity arrives as Object and must implement IMHanyoMDbEntity, or the CType throws.
        ' This builds the full-key select with no ORDER BY and no lock.
        Dim entityObj = CType(entity, IMHanyoMDbEntity)
        sql.AddSqlLine("Select * From m_hanyo_m")
        sql.AddSqlBind(" Where hanyo_code = ", ":P_hanyo_code", entityObj.HanyoCode)
        sql.AddSqlBind("   And hanyo_key = ", ":P_hanyo_key", entityObj.HanyoKey)
    End Sub

    Protected Overrides Sub ReadEntityWrite(ByVal entity As Object _
                               , ByVal reader As AbstractDataReader)
        ' Each numeric column is read twice, as a decimal and as text, and ExportCsv writes the
        ' text forms, so the CSV keeps the database's own rendering. Key numbers use ItemDec,
        ' while the Naiyo number and float columns use ItemDecNull. Date-time columns are kept as
        ' strings.
        Dim entityObj = CType(entity, IMHanyoMDbEntity)
        entityObj.HanyoCode = reader.ItemStr(ColIndex.HanyoCode)
        entityObj.HanyoKey = reader.ItemDec(ColIndex.HanyoKey)
        entityObj.HanyoKeyToString = reader.ItemStr(ColIndex.HanyoKey)
        entityObj.AddDateTime = reader.ItemStr(ColIndex.AddDateTime)
        entityObj.UpdDateTime = reader.ItemStr(ColIndex.UpdDateTime)
        entityObj.Key1Char = reader.ItemStr(ColIndex.Key1Char)
        entityObj.Key2Char = reader.ItemStr(ColIndex.Key2Char)
        entityObj.Key3Char = reader.ItemStr(ColIndex.Key3Char)
        entityObj.Key1Number = reader.ItemDec(ColIndex.Key1Number)
        entityObj.Key1NumberToString = reader.ItemStr(ColIndex.Key1Number)
        entityObj.Key2Number = reader.ItemDec(ColIndex.Key2Number)
        entityObj.Key2NumberToString = reader.ItemStr(ColIndex.Key2Number)
        entityObj.Key3Number = reader.ItemDec(ColIndex.Key3Number)
        entityObj.Key3NumberToString = reader.ItemStr(ColIndex.Key3Number)
        entityObj.Naiyo1Char = reader.ItemStr(ColIndex.Naiyo1Char)
        entityObj.Naiyo2Char = reader.ItemStr(ColIndex.Naiyo2Char)
        entityObj.Naiyo3Char = reader.ItemStr(ColIndex.Naiyo3Char)
        entityObj.Naiyo4Char = reader.ItemStr(ColIndex.Naiyo4Char)
        entityObj.Naiyo5Char = reader.ItemStr(ColIndex.Naiyo5Char)
        entityObj.Naiyo1Number = reader.ItemDecNull(ColIndex.Naiyo1Number)
        entityObj.Naiyo1NumberToString = reader.ItemStr(ColIndex.Naiyo1Number)
        entityObj.Naiyo2Number = reader.ItemDecNull(ColIndex.Naiyo2Number)
        entityObj.Naiyo2NumberToString = reader.ItemStr(ColIndex.Naiyo2Number)
        entityObj.Naiyo3Number = reader.ItemDecNull(ColIndex.Naiyo3Number)
        entityObj.Naiyo3NumberToString = reader.ItemStr(ColIndex.Naiyo3Number)
        entityObj.Naiyo4Number = reader.ItemDecNull(ColIndex.Naiyo4Number)
        entityObj.Naiyo4NumberToString = reader.ItemStr(ColIndex.Naiyo4Number)
        entityObj.Naiyo5Number = reader.ItemDecNull(ColIndex.Naiyo5Number)
        entityObj.Naiyo5NumberToString = reader.ItemStr(ColIndex.Naiyo5Number)
        entityObj.Naiyo1Float = reader.ItemDecNull(ColIndex.Naiyo1Float)
        entityObj.Naiyo1FloatToString = reader.ItemStr(ColIndex.Naiyo1Float)
        entityObj.Naiyo2Float = reader.ItemDecNull(ColIndex.Naiyo2Float)
        entityObj.Naiyo2FloatToString = reader.ItemStr(ColIndex.Naiyo2Float)
        entityObj.Naiyo3Float = reader.ItemDecNull(ColIndex.Naiyo3Float)
        entityObj.Naiyo3FloatToString = reader.ItemStr(ColIndex.Naiyo3Float)
        entityObj.Naiyo4Float = reader.ItemDecNull(ColIndex.Naiyo4Float)
        entityObj.Naiyo4FloatToString = reader.ItemStr(ColIndex.Naiyo4Float)
        entityObj.Naiyo5Float = reader.ItemDecNull(ColIndex.Naiyo5Float)
        entityObj.Naiyo5FloatToString = reader.ItemStr(ColIndex.Naiyo5Float)
        entityObj.Naiyo1Kbn = reader.ItemStr(ColIndex.Naiyo1Kbn)
        entityObj.Naiyo2Kbn = reader.ItemStr(ColIndex.Naiyo2Kbn)
        entityObj.Naiyo3Kbn = reader.ItemStr(ColIndex.Naiyo3Kbn)
        entityObj.Naiyo4Kbn = reader.ItemStr(ColIndex.Naiyo4Kbn)
        entityObj.Naiyo5Kbn = reader.ItemStr(ColIndex.Naiyo5Kbn)
    End Sub

    Protected Overrides Function GetMyTableNmae() As String
        ' Within these classes this name is used by TruncateTable, ImportEntities, ImportCsv and
        ' ReadRecordCount. The read and delete SQL here writes m_hanyo_m directly, so overriding
        ' this changes only those four.
        Return "m_hanyo_m"
    End Function

    ''' <summary>
    '''     ソート処理に追記する処理を追加してください.
    ''' </summary>
    ''' <returns></returns>
    Protected Friend Overridable Function AppendSortField() As List(Of String)
        ' By default there are no extra sort columns. Each string a subclass returns goes into
        ' ORDER BY as is, so it may carry DESC.
        Return New List(Of String)
    End Function

    Public Overridable Function ImportEntities(ByVal list As List(Of entityType) _
                                          , ByVal dirPath As String) As Integer
        ' Trailing backslashes are trimmed before the file name is added, so D:\work\ and D:\work
        ' both give D:\work\m_hanyo_m.csv. The result is the table's row count after the load,
        ' including rows already there, not the size of list.
        Dim path As String = $"{dirPath.TrimEnd("\"c)}\{GetMyTableNmae()}.csv"
        Call ExportCsv(list, path)
        Return ImportCsv(path)
    End Function

    Public Overridable Sub ExportCsv(ByVal list As List(Of entityType) _
                                     , ByVal path As String)
        ' path must have a non-empty directory part, since that part is created when missing. An
        ' existing file is deleted first so the writer starts a new file.
        Dim dirPath As String = IO.Path.GetDirectoryName(path)
        If IO.Directory.Exists(dirPath) = False Then
            Call IO.Directory.CreateDirectory(dirPath)
        End If
        If IO.File.Exists(path) Then
            IO.File.Delete(path)
        End If
        Using csvWriter As New DravaLia.IO.ExportCsvWriter
            csvWriter.IsEncircle = True
            Call csvWriter.Open(path, False)
            ' One record per entity, in ColIndex order. Numeric fields come from the ToString
            ' properties, so entities built outside ReadEntityWrite need those set. An empty list
            ' gives an empty file. ImportCsv declares the file SJIS, so the writer's output has to
            ' be in that encoding.
            For Each e In list
                Call csvWriter.WriteFieldAppend(e.HanyoCode)
                Call csvWriter.WriteFieldAppend(e.HanyoKeyToString)
                Call csvWriter.WriteFieldAppend(e.AddDateTime)
                Call csvWriter.WriteFieldAppend(e.UpdDateTime)
                Call csvWriter.WriteFieldAppend(e.Key1Char)
                Call csvWriter.WriteFieldAppend(e.Key2Char)
                Call csvWriter.WriteFieldAppend(e.Key3Char)
                Call csvWriter.WriteFieldAppend(e.Key1NumberToString)
                Call csvWriter.WriteFieldAppend(e.Key2NumberToString)
                Call csvWriter.WriteFieldAppend(e.Key3NumberToString)
                Call csvWriter.WriteFieldAppend(e.Naiyo1Char)
                Call csvWriter.WriteFieldAppend(e.Naiyo2Char)
                Call csvWriter.WriteFieldAppend(e.Naiyo3Char)
                Call csvWriter.WriteFieldAppend(e.Naiyo4Char)
                Call csvWriter.WriteFieldAppend(e.Naiyo5Char)
                Call csvWriter.WriteFieldAppend(e.Naiyo1NumberToString)
                Call csvWriter.WriteFieldAppend(e.Naiyo2NumberToString)
                Call csvWriter.WriteFieldAppend(e.Naiyo3NumberToString)
                Call csvWriter.WriteFieldAppend(e.Naiyo4NumberToString)
                Call csvWriter.WriteFieldAppend(e.Naiyo5NumberToString)
                Call csvWriter.WriteFieldAppend(e.Naiyo1FloatToString)
                Call csvWriter.WriteFieldAppend(e.Naiyo2FloatToString)
                Call csvWriter.WriteFieldAppend(e.Naiyo3FloatToString)
                Call csvWriter.WriteFieldAppend(e.Naiyo4FloatToString)
                Call csvWriter.WriteFieldAppend(e.Naiyo5FloatToString)
                Call csvWriter.WriteFieldAppend(e.Naiyo1Kbn)
                Call csvWriter.WriteFieldAppend(e.Naiyo2Kbn)
                Call csvWriter.WriteFieldAppend(e.Naiyo3Kbn)
                Call csvWriter.WriteFieldAppend(e.Naiyo4Kbn)
                Call csvWriter.WriteFieldAppend(e.Naiyo5Kbn)
                Call csvWriter.WriteFieldEnd()
            Next
        End Using
    End Sub


    Public Overridable Function ImportCsv(ByVal path As String) As Integer
        ' A missing file returns 0 without starting psql or counting rows.
        If IO.File.Exists(path) = False Then
            Return 0
        End If

        Dim unloadStartInfo As New ProcessStartInfo
        unloadStartInfo.RedirectStandardInput = False
        unloadStartInfo.RedirectStandardError = True
        unloadStartInfo.RedirectStandardOutput = True
        unloadStartInfo.UseShellExecute = False
        unloadStartInfo.CreateNoWindow = True

        ' The -w flag added below makes psql never prompt for a password, so logging in depends on
        ' what OutputPgpass writes out from SharedInfo.
        Dim pgpassSv As String = PostgresUtility.OutputPgpass(SharedInfo)

        ' The psql at the fixed install path is preferred; otherwise the bare name psql is looked
        ' up on PATH when the process starts.
        If IO.File.Exists("C:\sc-postgres10\bin\psql.exe") Then
            unloadStartInfo.FileName = "C:\sc-postgres10\bin\psql.exe"
        Else
            unloadStartInfo.FileName = "psql"
        End If

        Dim cmdLin As New System.Text.StringBuilder
        With cmdLin
            .Append("-w ")
            ' \copy runs on the client, so path is read on this machine. Single quotes are doubled
            ' for the SQL literal, so C:\it's\m_hanyo_m.csv becomes 'C:\it''s\m_hanyo_m.csv'. With
            ' no column list, CSV fields map to the table's columns in order.
            .Append($"-c ""\copy {GetMyTableNmae()} from '{path.Replace("'", "''")}' with encoding 'SJIS' csv""").Append(" ")
            ' Host, port, user and database name all come from SharedInfo; no password appears in
            ' the arguments.
            .Append($"-h {SharedInfo.DbAddress}").Append(" ")
            .Append($"-p {SharedInfo.DbPort}").Append(" ")
            .Append($"-U {SharedInfo.DbUserName}").Append(" ")
            .Append($"-d {SharedInfo.DbName}")
        End With

        unloadStartInfo.Arguments = cmdLin.ToString
        ' The executable and the full argument line are logged at debug level, under this class
        ' and method name, before psql starts.
        Dim hash = LorvaNex.LogWriterUtility.LogAdd("実行ファイル", unloadStartInfo.FileName)
        hash = LorvaNex.LogWriterUtility.LogAdd("実行ファイル引数", unloadStartInfo.Arguments, hash)
        With System.Reflection.MethodBase.GetCurrentMethod
            LorvaNex.LogWriterUtility.LogDebug($"{ .DeclaringType.FullName }#{ .Name }", hash)
        End With

        Dim line As String
        Try
            Using p As Process = Process.Start(unloadStartInfo)
                ' Only standard error is read, line by line, until it ends, and non-empty lines go
                ' to the log. The exit code is not checked, so a failed copy shows only in the log and
                ' in the returned count.
                While p.StandardError.EndOfStream = False
                    line = p.StandardError.ReadLine()
                    If String.IsNullOrEmpty(line) = False Then
                        LorvaNex.LogWriterUtility.LogLineInfo(line)
                    End If
                End While
                p.WaitForExit()
            End Using
        Finally
            ' The value returned by OutputPgpass is handed back here. This call runs after psql
            ' has exited, or after starting or reading it has failed.
            Call PostgresUtility.DeletePgpass(pgpassSv)
        End Try

        ' Counts the whole table with no filter, so a partial load or a failed copy still returns
        ' whatever rows exist.
        Return ReadRecordCount()
    End Function

    ''' <summary>
    ''' sqlWhere is added as a raw line after FROM, for example WHERE hanyo_code = 'A'; the default
    ''' empty string counts every row. The loop keeps the last COUNT read, and result stays 0 if no
    ''' row comes back.
    ''' </summary>
    Public Overridable Function ReadRecordCount(Optional ByVal sqlWhere As String = "") As Integer
        Dim result As Integer
        Dim sql As New SqlBuilder

        sql.Clear()
        sql.AddSqlLine("SELECT COUNT(*) AS COUNT")
        sql.AddSqlLine($"FROM {GetMyTableNmae()}")
        sql.AddSqlLine(sqlWhere)

        Using reader As AbstractDataReader = MyDatabase.ExecuteReader(sql.ToSql)
            While reader.Read
                result = reader.ItemInt("COUNT")
            End While
        End Using

        Return result
    End Function
End Class
End Namespace

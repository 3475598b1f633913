' Reads, deletes and bulk-loads rows of the m_hanyo_m table as entities of a generic type that
' implements IMHanyoMDbEntity. Each read builds a Select with SqlBuilder, appends the sort from
' AppendSortSql and, if asked, a lock; MyCreateEntityList then fills the entities through
' ReadEntityWrite, which maps columns by their position in ColIndex. Bulk loading writes the
' entities to a CSV with ExportCsv in that same column order, then loads the file with psql's
' \copy in ImportCsv, using a temporary pgpass file. ColIndex, ReadEntityWrite and ExportCsv must
' all follow the table's column order.
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports LorvaNex
Imports DravaLia
Imports DravaLia.DataAccess
Imports GetScInfoForAWS.DataAccess
Imports GetScInfoForAWS.Intfs.DatabaseEntity
Imports GetScInfoForAWS.MyApplication
Imports GetScInfoForAWS.Utility

Namespace Manager.DatabaseEntityManagerBase
    ''' <summary>
    ''' entityType must implement IMHanyoMDbEntity so rows can be mapped through the interface, and
    ''' it must have a parameterless constructor.
    ''' </summary>
    Public Class MHanyoMDbManagerBase(Of entityType As {IMHanyoMDbEntity, New})
        Inherits DbEntityManagerBase(Of entityType)

        Public Sub New(sInfo As SharedInformation)
            MyBase.New(sInfo)
        End Sub

        Public Sub New(sInfo As SharedInformation, db As MyDataBaseManager)
            MyBase.New(sInfo, db)
        End Sub

        ''' <summary>
        ''' Returns every row in AppendSortSql order; an empty table gives an empty list.
        ''' </summary>
        Public Overridable Function ReadAllEntity() As List(Of entityType)
            Dim sql As New SqlBuilder()
            sql.Clear()
            sql.AddSqlLine("Select * From m_hanyo_m")
            AppendSortSql(sql)
            Return MyBase.MyCreateEntityList(sql)
        End Function

        ''' <summary>
        ''' Works on the caller's builder instead of a new one: the Select is added through
        ''' AddSqlInst and the Order By at the end, so the caller's builder is changed in place.
        ''' </summary>
        Public Overridable Function ReadWhereEntity(sql As SqlBuilder) As List(Of entityType)
            sql.AddSqlInst("Select * From m_hanyo_m")
            AppendSortSql(sql)
            Return MyBase.MyCreateEntityList(sql)
        End Function

        ''' <summary>
        ''' Returns all keys under one hanyo_code. isLock decides whether AppendLockSql adds a lock,
        ''' and the wait passed is 0.
        ''' </summary>
        Public Overridable Function ReadEntityKey(hanyoCode As String, isLock As Boolean) As List(Of entityType)
            Dim sql As New SqlBuilder()
            sql.Clear()
            sql.AddSqlLine("Select * From m_hanyo_m")
            sql.AddSqlBind(" Where hanyo_code = ", ":P_hanyo_code", hanyoCode)
            AppendSortSql(sql)
            AppendLockSql(sql, isLock, 0)
            Return MyBase.MyCreateEntityList(sql)
        End Function

        ''' <summary>
        ''' Same query, but it always locks and passes wait to AppendLockSql.
        ''' </summary>
        Public Overridable Function ReadEntityKey(hanyoCode As String, wait As Integer) As List(Of entityType)
            Dim sql As New SqlBuilder()
            sql.Clear()
            sql.AddSqlLine("Select * From m_hanyo_m")
            sql.AddSqlBind(" Where hanyo_code = ", ":P_hanyo_code", hanyoCode)
            AppendSortSql(sql)
            AppendLockSql(sql, True, wait)
            Return MyBase.MyCreateEntityList(sql)
        End Function

        ''' <summary>
        ''' Deletes every key under the code. AddBindInfo hands the builder's bound parameters to
        ''' the database manager before the statement runs in Transaction mode.
        ''' </summary>
        Public Overridable Function DeleteEntityKey(hanyoCode As String) As Integer
            Dim sql As New SqlBuilder()
            sql.Clear()
            sql.AddSqlLine("Delete From m_hanyo_m")
            sql.AddSqlBind(" Where hanyo_code = ", ":P_hanyo_code", hanyoCode)
            MyDatabase.AddBindInfo(sql)
            Return MyDatabase.ExecuteNonQuery(sql.ToSql(), DravaLia.EnumType.DbExecuteMode.Transaction)
        End Function

        ''' <summary>
        ''' Looks up one row by both key parts. Returns Nothing when no row matches, and the first
        ''' row of the sorted list when several do.
        ''' </summary>
        Public Overridable Function ReadEntityKey(hanyoCode As String, hanyoKey As Decimal, isLock As Boolean) As entityType
            Dim sql As New SqlBuilder()
            sql.Clear()
            sql.AddSqlLine("Select * From m_hanyo_m")
            sql.AddSqlBind(" Where hanyo_code = ", ":P_hanyo_code", hanyoCode)
            sql.AddSqlBind("   And hanyo_key = ", ":P_hanyo_key", hanyoKey)
            AppendSortSql(sql)
            AppendLockSql(sql, isLock, 0)
            Dim list As List(Of entityType) = MyBase.MyCreateEntityList(sql)
            If list.Count = 0 Then
                Return Nothing
            Else
                Return list.First()
            End If
        End Function

        ''' <summary>
        ''' Locked form of the lookup above, with wait passed to AppendLockSql.
        ''' </summary>
        Public Overridable Function ReadEntityKey(hanyoCode As String, hanyoKey As Decimal, wait As Integer) As entityType
            Dim sql As New SqlBuilder()
            sql.Clear()
            sql.AddSqlLine("Select * From m_hanyo_m")
            sql.AddSqlBind(" Where hanyo_code = ", ":P_hanyo_code", hanyoCode)
            sql.AddSqlBind("   And hanyo_key = ", ":P_hanyo_key", hanyoKey)
            AppendSortSql(sql)
            AppendLockSql(sql, True, wait)
            Dim list As List(Of entityType) = MyBase.MyCreateEntityList(sql)
            If list.Count = 0 Then
                Return Nothing
            Else
                Return list.First()
            End If
        End Function

        ''' <summary>
        ''' Deletes the single row for this code and key, binding parameters the same way as the
        ''' code-only delete.
        ''' </summary>
        Public Overridable Function DeleteEntityKey(hanyoCode As String, hanyoKey As Decimal) As Integer
            Dim sql As New SqlBuilder()
            sql.Clear()
            sql.AddSqlLine("Delete From m_hanyo_m")
            sql.AddSqlBind(" Where hanyo_code = ", ":P_hanyo_code", hanyoCode)
            sql.AddSqlBind("   And hanyo_key = ", ":P_hanyo_key", hanyoKey)
            MyDatabase.AddBindInfo(sql)
            Return MyDatabase.ExecuteNonQuery(sql.ToSql(), DravaLia.EnumType.DbExecuteMode.Transaction)
        End Function

        ''' <summary>
        ''' The sort always ends with hanyo_code and then hanyo_key, after any subclass fields. With
        ''' no fields the lines are " Order By", "       hanyo_code", "      ,hanyo_key". With one
        ''' field f they are " Order By", "       f", "      ,hanyo_code", "      ,hanyo_key".
        ''' </summary>
        Protected Sub AppendSortSql(sql As SqlBuilder)
            sql.AddSqlLine(" Order By")
            Dim fields As List(Of String) = AppendSortField()
            Dim separator As String
            For i As Integer = 0 To fields.Count - 1
                If i = 0 Then
                    sql.AddSqlLine(String.Format("       {0}", fields(i)))
                Else
                    sql.AddSqlLine(String.Format("      ,{0}", fields(i)))
                End If
            Next
            separator = ","
            ' With no subclass fields, hanyo_code is the first sort key, so a space takes the
            ' place of the comma to keep the clause valid.
            If fields.Count = 0 Then
                separator = " "
            End If
            sql.AddSqlLine("      " & separator & "hanyo_code")
            sql.AddSqlLine("      ,hanyo_key")
        End Sub

        ''' <summary>
        ''' Builds the lookup for one given entity from its HanyoCode and HanyoKey. CType throws if
        ''' entity does not implement IMHanyoMDbEntity.
        ''' </summary>
        Protected Overrides Sub ReadEntitySql(entity As Object, ByRef sql As SqlBuilder)
            Dim hanyoEntity As IMHanyoMDbEntity = CType(entity, IMHanyoMDbEntity)
            sql.AddSqlLine("Select * From m_hanyo_m")
            sql.AddSqlBind(" Where hanyo_code = ", ":P_hanyo_code", hanyoEntity.HanyoCode)
            sql.AddSqlBind("   And hanyo_key = ", ":P_hanyo_key", hanyoEntity.HanyoKey)
        End Sub

        ''' <summary>
        ''' Fills an entity from the current row by column position, so the column order of Select *
        ''' must match ColIndex. Key numbers use ItemDec with 0 as the second argument, while Naiyo
        ''' numbers and floats use ItemDecNull. Each numeric column is also kept as text in its
        ''' ToString property, and ExportCsv writes that text back out.
        ''' </summary>
        Protected Overrides Sub ReadEntityWrite(entity As Object, reader As AbstractDataReader)
            Dim hanyoEntity As IMHanyoMDbEntity = CType(entity, IMHanyoMDbEntity)
            hanyoEntity.HanyoCode = reader.ItemStr(ColIndex.HanyoCode)
            hanyoEntity.HanyoKey = reader.ItemDec(ColIndex.HanyoKey, 0)
            hanyoEntity.HanyoKeyToString = reader.ItemStr(ColIndex.HanyoKey)
            hanyoEntity.AddDateTime = reader.ItemStr(ColIndex.AddDateTime)
            hanyoEntity.UpdDateTime = reader.ItemStr(ColIndex.UpdDateTime)
            hanyoEntity.Key1Char = reader.ItemStr(ColIndex.Key1Char)
            hanyoEntity.Key2Char = reader.ItemStr(ColIndex.Key2Char)
            hanyoEntity.Key3Char = reader.ItemStr(ColIndex.Key3Char)
            hanyoEntity.Key1Number = reader.ItemDec(ColIndex.Key1Number, 0)
            hanyoEntity.Key1NumberToString = reader.ItemStr(ColIndex.Key1Number)
            hanyoEntity.Key2Number = reader.ItemDec(ColIndex.Key2Number, 0)
            hanyoEntity.Key2NumberToString = reader.ItemStr(ColIndex.Key2Number)
            hanyoEntity.Key3Number = reader.ItemDec(ColIndex.Key3Number, 0)
            hanyoEntity.Key3NumberToString = reader.ItemStr(ColIndex.Key3Number)
            hanyoEntity.Naiyo1Char = reader.ItemStr(ColIndex.Naiyo1Char)
            hanyoEntity.Naiyo2Char = reader.ItemStr(ColIndex.Naiyo2Char)
            hanyoEntity.Naiyo3Char = reader.ItemStr(ColIndex.Naiyo3Char)
            hanyoEntity.Naiyo4Char = reader.ItemStr(ColIndex.Naiyo4Char)
            hanyoEntity.Naiyo5Char = reader.ItemStr(ColIndex.Naiyo5Char)
            hanyoEntity.Naiyo1Number = reader.ItemDecNull(ColIndex.Naiyo1Number)
            hanyoEntity.Naiyo1NumberToString = reader.ItemStr(ColIndex.Naiyo1Number)
            hanyoEntity.Naiyo2Number = reader.ItemDecNull(ColIndex.Naiyo2Number)
            hanyoEntity.Naiyo2NumberToString = reader.ItemStr(ColIndex.Naiyo2Number)
            hanyoEntity.Naiyo3Number = reader.ItemDecNull(ColIndex.Naiyo3Number)
            hanyoEntity.Naiyo3NumberToString = reader.ItemStr(ColIndex.Naiyo3Number)
            hanyoEntity.Naiyo4Number = reader.ItemDecNull(ColIndex.Naiyo4Number)
            hanyoEntity.Naiyo4NumberToString = reader.ItemStr(ColIndex.Naiyo4Number)
            hanyoEntity.Naiyo5Number = reader.ItemDecNull(ColIndex.Naiyo5Number)
            hanyoEntity.Naiyo5NumberToString = reader.ItemStr(ColIndex.Naiyo5Number)
            hanyoEntity.Naiyo1Float = reader.ItemDecNull(ColIndex.Naiyo1Float)
            hanyoEntity.Naiyo1FloatToString = reader.ItemStr(ColIndex.Naiyo1Float)
            hanyoEntity.Naiyo2Float = reader.ItemDecNull(ColIndex.Naiyo2Float)
            hanyoEntity.Naiyo2FloatToString = reader.ItemStr(ColIndex.Naiyo2Float)
            hanyoEntity.Naiyo3Float = reader.ItemDecNull(ColIndex.Naiyo3Float)
            hanyoEntity.Naiyo3FloatToString = reader.ItemStr(ColIndex.Naiyo3Float)
            hanyoEntity.Naiyo4Float = reader.ItemDecNull(ColIndex.Naiyo4Float)
            hanyoEntity.Naiyo4FloatToString = reader.ItemStr(ColIndex.Naiyo4Float)
            hanyoEntity.Naiyo5Float = reader.ItemDecNull(ColIndex.Naiyo5Float)
            hanyoEntity.Naiyo5FloatToString = reader.ItemStr(ColIndex.Naiyo5Float)
            hanyoEntity.Naiyo1Kbn = reader.ItemStr(ColIndex.Naiyo1Kbn)
            hanyoEntity.Naiyo2Kbn = reader.ItemStr(ColIndex.Naiyo2Kbn)
            hanyoEntity.Naiyo3Kbn = reader.ItemStr(ColIndex.Naiyo3Kbn)
            hanyoEntity.Naiyo4Kbn = reader.ItemStr(ColIndex.Naiyo4Kbn)
            hanyoEntity.Naiyo5Kbn = reader.ItemStr(ColIndex.Naiyo5Kbn)
        End Sub

        ''' <summary>
        ''' Table name used by TruncateTable, for the CSV file name, as the \copy target and in the
        ''' row count.
        ''' </summary>
        Protected Overrides Function GetMyTableNmae() As String
            Return "m_hanyo_m"
        End Function

        ''' <summary>
        ''' Hook that lets subclasses put their own sort columns ahead of hanyo_code and hanyo_key;
        ''' the default adds none.
        ''' </summary>
        Protected Friend Overridable Function AppendSortField() As List(Of String)
            Return New List(Of String)()
        End Function

        ''' <summary>
        ''' Example: dirPath "C:\work\" and "C:\work" both give "C:\work\m_hanyo_m.csv". The file is
        ''' written and then loaded. Nothing is truncated here, so the rows are appended to what the
        ''' table already holds.
        ''' </summary>
        Public Overridable Function ImportEntities(list As List(Of entityType), dirPath As String) As Integer
            Dim csvPath As String = dirPath.TrimEnd(New Char() {"\"c}) & "\" & GetMyTableNmae() & ".csv"
            ExportCsv(list, csvPath)
            Return ImportCsv(csvPath)
        End Function

        ''' <summary>
        ''' Creates the target folder when it is missing and deletes any old file, so each export
        ''' starts fresh. Each entity's fields are written in ColIndex order, with numbers as their
        ''' ToString text, so \copy maps them to the table columns by position.
        ''' </summary>
        Public Overridable Sub ExportCsv(list As List(Of entityType), path As String)
            Dim dirPath As String = System.IO.Path.GetDirectoryName(path)
            If Not Directory.Exists(dirPath) Then
                Directory.CreateDirectory(dirPath)
            End If
            If File.Exists(path) Then
                File.Delete(path)
            End If

            Using writer As New DravaLia.IO.ExportCsvWriter()
                writer.IsEncircle = True
                writer.Open(path, False)
                For Each entity As entityType In list
                    writer.WriteFieldAppend(entity.HanyoCode)
                    writer.WriteFieldAppend(entity.HanyoKeyToString)
                    writer.WriteFieldAppend(entity.AddDateTime)
                    writer.WriteFieldAppend(entity.UpdDateTime)
                    writer.WriteFieldAppend(entity.Key1Char)
                    writer.WriteFieldAppend(entity.Key2Char)
                    writer.WriteFieldAppend(entity.Key3Char)
                    writer.WriteFieldAppend(entity.Key1NumberToString)
                    writer.WriteFieldAppend(entity.Key2NumberToString)
                    writer.WriteFieldAppend(entity.Key3NumberToString)
                    writer.WriteFieldAppend(entity.Naiyo1Char)
                    writer.WriteFieldAppend(entity.Naiyo2Char)
                    writer.WriteFieldAppend(entity.Naiyo3Char)
                    writer.WriteFieldAppend(entity.Naiyo4Char)
                    writer.WriteFieldAppend(entity.Naiyo5Char)
                    writer.WriteFieldAppend(entity.Naiyo1NumberToString)
                    writer.WriteFieldAppend(entity.Naiyo2NumberToString)
                    writer.WriteFieldAppend(entity.Naiyo3NumberToString)
                    writer.WriteFieldAppend(entity.Naiyo4NumberToString)
                    writer.WriteFieldAppend(entity.Naiyo5NumberToString)
                    writer.WriteFieldAppend(entity.Naiyo1FloatToString)
                    writer.WriteFieldAppend(entity.Naiyo2FloatToString)
                    writer.WriteFieldAppend(entity.Naiyo3FloatToString)
                    writer.WriteFieldAppend(entity.Naiyo4FloatToString)
                    writer.WriteFieldAppend(entity.Naiyo5FloatToString)
                    writer.WriteFieldAppend(entity.Naiyo1Kbn)
                    writer.WriteFieldAppend(entity.Naiyo2Kbn)
                    writer.WriteFieldAppend(entity.Naiyo3Kbn)
                    writer.WriteFieldAppend(entity.Naiyo4Kbn)
                    writer.WriteFieldAppend(entity.Naiyo5Kbn)
                    writer.WriteFieldEnd()
                Next
            End Using
        End Sub

        ''' <summary>
        ''' Returns 0 without running anything when the file does not exist. Otherwise it runs psql
        ''' with no window and sends psql's error output to the log.
        ''' </summary>
        Public Overridable Function ImportCsv(path As String) As Integer
            If Not File.Exists(path) Then
                Return 0
            End If

            Dim line As String
            Dim startInfo As New ProcessStartInfo()
            startInfo.RedirectStandardInput = False
            startInfo.RedirectStandardError = True
            startInfo.RedirectStandardOutput = True
            startInfo.UseShellExecute = False
            startInfo.CreateNoWindow = True

            ' The pgpass file is written before the Try and deleted in Finally, so it is removed
            ' even when psql fails. The -w flag makes psql fail instead of prompting when it has
            ' no password.
            Dim pgpassPath As String = PostgresUtility.OutputPgpass(SharedInfo)
            Try

            ' Fixed install folders are tried in the order shown; if none has psql.exe, plain psql
            ' is found through the PATH.
            If File.Exists("C:\sc-postgres14\bin\psql.exe") Then
                startInfo.FileName = "C:\sc-postgres14\bin\psql.exe"
            ElseIf File.Exists("C:\sc-postgres10\bin\psql.exe") Then
                startInfo.FileName = "C:\sc-postgres10\bin\psql.exe"
            ElseIf File.Exists("C:\sc-postgres\bin\psql.exe") Then
                startInfo.FileName = "C:\sc-postgres\bin\psql.exe"
            Else
                startInfo.FileName = "psql"
            End If

            Dim args As New StringBuilder()
            Dim logInfo As Hashtable
            With args
                .Append("-w ")
                ' Single quotes in the path are doubled so the SQL literal stays intact:
                ' C:\a'b\m_hanyo_m.csv becomes 'C:\a''b\m_hanyo_m.csv'. The file is read as
                ' SJIS-encoded CSV.
                .Append("-c ").Append("""\copy " & GetMyTableNmae() & " from '" & path.Replace("'", "''") & "' with encoding 'SJIS' csv""").Append(" ")
                .Append("-h " & SharedInfo.DbAddress).Append(" ")
                .Append("-p " & SharedInfo.DbPort).Append(" ")
                .Append("-U " & SharedInfo.DbUserName).Append(" ")
                .Append("-d " & SharedInfo.DbName)
            End With
            startInfo.Arguments = args.ToString()

            ' The executable and the full argument string go to the debug log under this class and
            ' method name.
            logInfo = LogWriterUtility.LogAdd("実行ファイル", startInfo.FileName, Nothing)
            logInfo = LogWriterUtility.LogAdd("実行ファイル引数", startInfo.Arguments, logInfo)
            With MethodBase.GetCurrentMethod()
                LogWriterUtility.LogDebug(.DeclaringType.FullName & "#" & .Name, logInfo)
            End With

            Using proc As Process = Process.Start(startInfo)
                ' While psql runs, each ReadLine blocks until a line or the end of output arrives;
                ' only non-empty lines are logged.
                While Not proc.HasExited
                    line = proc.StandardError.ReadLine()
                    If Not String.IsNullOrEmpty(line) Then
                        LogWriterUtility.LogLineInfo(line)
                    End If
                End While
                ' After psql exits, the remaining error lines are read until ReadLine returns
                ' Nothing, so no output is lost.
                line = proc.StandardError.ReadLine()
                While line IsNot Nothing
                    If Not String.IsNullOrEmpty(line) Then
                        LogWriterUtility.LogLineInfo(line)
                    End If
                    line = proc.StandardError.ReadLine()
                End While
                proc.WaitForExit()
            End Using

            Finally
                PostgresUtility.DeletePgpass(pgpassPath)
            End Try

            ' The result is the row count of the whole table, not only the rows loaded from this
            ' file.
            Return ReadRecordCount("")
        End Function

        ''' <summary>
        ''' sqlWhere is appended as raw text, so it must include its own Where keyword; the empty
        ''' default counts all rows. The value from the last row read is returned, or 0 if no row is
        ''' read.
        ''' </summary>
        Public Overridable Function ReadRecordCount(Optional sqlWhere As String = "") As Integer
            Dim sql As New SqlBuilder()
            sql.Clear()
            sql.AddSqlLine("SELECT COUNT(*) AS COUNT")
            sql.AddSqlLine("FROM " & GetMyTableNmae())
            sql.AddSqlLine(sqlWhere)

            Dim count As Integer
            Using reader As AbstractDataReader = MyDatabase.ExecuteReader(sql.ToSql(), DravaLia.EnumType.DbExecuteMode.Normal)
                While reader.Read()
                    count = reader.ItemInt("COUNT")
                End While
            End Using
            Return count
        End Function

        ''' <summary>
        ''' Zero-based column positions of m_hanyo_m. ReadEntityWrite reads by these positions, and
        ''' ExportCsv writes its fields in the same order.
        ''' </summary>
        Protected Enum ColIndex As Integer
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

    End Class

End Namespace

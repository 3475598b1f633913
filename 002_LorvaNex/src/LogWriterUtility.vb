' Writes timestamped trace entries and prunes old log files, using settings reloaded from
' LogWriter.Config.xml on every call. The LogAdd helpers build a Hashtable of labelled fields,
' which the level methods pass to Logging to write a framed block; the LogLine methods write a
' single line instead. Each entry point first calls LoadSetting, which replaces the shared
' MyConfig, and returns without writing or deleting anything when the config file is absent.
' Entries whose level is below the configured level are dropped before any file is opened.
Option Strict On

Imports System.IO
Imports System.Text
Imports System.Xml.Serialization


Public Class LogWriterUtility
    Private Enum EventType
        FormLoad
        FormClose
        FormClear
        ButtonClick
    End Enum

    ''' <summary>
    ''' The numeric values 0 to 4 are compared against the configured integer level and used to
    ''' index LogLevelName, so their order must stay in step with that array.
    ''' </summary>
    Public Enum LogLevel
        DEBUG
        INFO
        WARN
        ERR
        FATAL
    End Enum

    Private Shared _myConfig As LogWriterSettings
    ''' <summary>
    ''' ERR maps to "ERROR" here, so the written level name differs from the enum name.
    ''' </summary>
    Private Shared ReadOnly LogLevelName() As String = {"DEBUG", "INFO", "WARN", "ERROR", "FATAL"}

    ''' <summary>
    ''' Overwritten by LoadSetting on each logging call, so any value assigned from outside lasts
    ''' only until the next call.
    ''' </summary>
    Public Shared Property MyConfig() As LogWriterSettings
        Get
            Return _myConfig
        End Get
        Set(ByVal value As LogWriterSettings)
            _myConfig = value
        End Set
    End Property


#Region "kv"
    Public Shared Function LogAdd() As Hashtable
        Dim kv As New Hashtable
        Return kv
    End Function

    ''' <summary>
    ''' Passing the same Hashtable back in lets calls chain onto one table, and a repeated key
    ''' overwrites the earlier value instead of throwing as Hashtable.Add would.
    ''' </summary>
    Public Shared Function LogAdd(ByVal key As String, ByVal value As String, Optional kv As Hashtable = Nothing) As Hashtable
        If kv Is Nothing Then
            kv = LogAdd()
        End If

        If kv.ContainsKey(key) Then
            kv(key) = value
        Else
            kv.Add(key, value)
        End If

        Return kv
    End Function

    Public Shared Function LogAddFormTitle(ByVal value As String, Optional kv As Hashtable = Nothing) As Hashtable
        kv = LogAdd("画面名", value, kv)
        Return kv
    End Function
    Public Shared Function LogAddButtonName(ByVal value As String, Optional kv As Hashtable = Nothing) As Hashtable
        kv = LogAdd("ボタン名", value, kv)
        Return kv
    End Function
    Public Shared Function LogAddEventName(ByVal value As String, Optional kv As Hashtable = Nothing) As Hashtable
        kv = LogAdd("イベント名", value, kv)
        Return kv
    End Function
    Public Shared Function LogAddTitle(ByVal value As String, Optional kv As Hashtable = Nothing) As Hashtable
        kv = LogAdd("概要", value, kv)
        Return kv
    End Function

    ''' <summary>
    ''' Reads every public readable property by reflection and skips those whose value is Nothing,
    ''' collecting the rest into one multi-line value under a single key.
    ''' </summary>
    Public Shared Function LogAddProperties(ByVal obj As Object, Optional kv As Hashtable = Nothing) As Hashtable
        Dim p As Reflection.PropertyInfo
        Dim bilder As New StringBuilder
        bilder.AppendLine("以下に表示")
        For Each p In obj.GetType().GetProperties()
            If p.CanRead = True Then
                Dim val As Object = p.GetValue(obj, Nothing)
                If val IsNot Nothing Then
                    bilder.AppendLine("　　[" & p.Name & "] " & val.ToString())
                End If
            End If
        Next
        kv = LogAdd("エンティティ内容", bilder.ToString(), kv)
        Return kv
    End Function

#End Region

#Region "Logging"
    Public Shared Sub LogInfo(ByVal message As String)
        LogInfo(message, Nothing)
    End Sub

    Public Shared Sub LogInfo(ByVal message As String, ByVal kv As Hashtable)
        Logging(message, kv, LogLevel.INFO)
    End Sub

    Public Shared Sub LogDebug(ByVal message As String)
        LogDebug(message, Nothing)
    End Sub
    Public Shared Sub LogDebug(ByVal message As String, ByVal kv As Hashtable)
        Logging(message, kv, LogLevel.DEBUG)
    End Sub

    Public Shared Sub LogWarn(ByVal message As String)
        LogWarn(message, Nothing)
    End Sub
    Public Shared Sub LogWarn(ByVal message As String, ByVal kv As Hashtable)
        Logging(message, kv, LogLevel.WARN)
    End Sub

    Public Shared Sub LogError(ByVal message As String)
        LogError(message, Nothing)
    End Sub
    Public Shared Sub LogError(ByVal message As String, ByVal kv As Hashtable)
        Logging(message, kv, LogLevel.ERR)
    End Sub

    Public Shared Sub LogFatal(ByVal message As String)
        LogFatal(message, Nothing)
    End Sub
    Public Shared Sub LogFatal(ByVal message As String, ByVal kv As Hashtable)
        Logging(message, kv, LogLevel.FATAL)
    End Sub

    Public Shared Sub LogLineInfo(ByVal message As String)
        LoggingLine(message, LogLevel.INFO)
    End Sub
    Public Shared Sub LogLineDebug(ByVal message As String)
        LoggingLine(message, LogLevel.DEBUG)
    End Sub
    Public Shared Sub LogLineWarn(ByVal message As String)
        LoggingLine(message, LogLevel.WARN)
    End Sub
    Public Shared Sub LogLineError(ByVal message As String)
        LoggingLine(message, LogLevel.ERR)
    End Sub
    Public Shared Sub LogLineFatal(ByVal message As String)
        LoggingLine(message, LogLevel.FATAL)
    End Sub

    ''' <summary>
    ''' Checks the level before creating the counter, so the counter is never built unless DEBUG
    ''' output is enabled.
    ''' </summary>
    Public Shared Sub LogMemDebug()
        If LoadSetting() > 0 Then
            Return
        End If
        If MyConfig.LogLevel > LogLevel.DEBUG Then
            Return
        End If
        Using p As New PerformanceCounter()
            p.CategoryName = "Memory"
            p.CounterName = "Available KBytes"
            ' The first NextValue call primes the counter; only the second reading is logged.
            p.NextValue()
            ' The working set is in bytes, so it is divided twice by 1024; the counter reports
            ' kilobytes, so it is divided once to get MB.
            LoggingLine("メモリ情報 " & String.Format("  使用: {0,6:#,##0.0}MB", My.Application.Info.WorkingSet / 1024 / 1024) & String.Format("  空き: {0,6:#,##0.0}MB", p.NextValue() / 1024), LogLevel.DEBUG)
        End Using
    End Sub
#End Region

#Region "Cleaning"
    ''' <summary>
    ''' Cleans only trace and SQL logs; each pattern is pruned on its own, keeping up to
    ''' LogRetentionNum files of each.
    ''' </summary>
    Public Shared Sub LogClean()
        If LoadSetting() > 0 Then
            Return
        End If
        DeleteLog("*-TRC.log")
        DeleteLog("*-SQL.log")
    End Sub

    ''' <summary>
    ''' The files arrive newest first, so deleting from position LogRetentionNum onward keeps the
    ''' newest ones; with retention 10 and 12 files, i runs from 11 to 12 and deletes indices 10 and
    ''' 11.
    ''' </summary>
    Private Shared Sub DeleteLog(pattern As String)
        Dim files() As FileInfo = GetFilesOrderByDate(MyConfig.LogOutputFolder.TrimEnd("\"c), pattern)
        If files.Count <= MyConfig.LogRetentionNum Then
            Return
        End If
        For i As Integer = MyConfig.LogRetentionNum + 1 To files.Count
            files(i - 1).Delete()
        Next
    End Sub

    ''' <summary>
    ''' Array.Sort with two arrays reorders the FileInfo items by their LastWriteTime keys in
    ''' ascending order, and Reverse then puts the most recently written file first.
    ''' </summary>
    Private Shared Function GetFilesOrderByDate(Path As String, pattern As String) As FileInfo()
        Dim d As New DirectoryInfo(Path)
        Dim fa As FileInfo() = d.GetFiles(pattern)
        Dim dt(fa.Length - 1) As DateTime
        For i As Integer = 0 To fa.Length - 1
            dt(i) = fa(i).LastWriteTime
        Next

        Array.Sort(dt, fa)
        Array.Reverse(fa)

        Return fa
    End Function
#End Region

#Region "Properties"
    ''' <summary>
    ''' Without a config file this reports INFO, even though nothing is written in that case.
    ''' </summary>
    Public Shared Function GetLogLevel() As Integer
        If (LoadSetting() > 0) Then
            Return LogLevel.INFO
        End If
        Return MyConfig.LogLevel
    End Function

    Public Shared Function GetLogFolder() As String
        If (LoadSetting() > 0) Then
            Return ""
        End If
        Return MyConfig.LogOutputFolder.TrimEnd("\"c)
    End Function

    Public Shared Function GetLogFileName() As String
        If (LoadSetting() > 0) Then
            Return ""
        End If
        ' The file name is built from the current time and LogOutputFormat plus ".log", without
        ' the "-TRC" suffix that Logging and LoggingLine append.
        Return Date.Now.ToString(MyConfig.LogOutputFormat) & ".log"
    End Function

#End Region

#Region "implements"
    ''' <summary>
    ''' The caller's Hashtable, when supplied, receives the level entry as well, because LogAdd adds
    ''' to the table it is given.
    ''' </summary>
    Private Shared Sub Logging(message As String, kv As Hashtable, loggingLevel As Integer)
        If LoadSetting() > 0 Then
            Return
        End If
        ' A message is written only when its level is at least the configured level; with level 2
        ' (WARN), an INFO call (1) returns here.
        If MyConfig.LogLevel > loggingLevel Then
            Return
        End If

        kv = LogAdd("ログ出力レベル", LogLevelName(loggingLevel), kv)

        Dim current As Date = Date.Now
        ' LogOutputFormat decides how often a new file starts, because every entry whose formatted
        ' time text matches goes into the same file.
        Dim FileName As String = current.ToString(MyConfig.LogOutputFormat) & "-TRC.log"
        ' Trailing backslashes are trimmed so that joining with a single "\" does not double the
        ' separator.
        Dim fullName As String = MyConfig.LogOutputFolder.TrimEnd("\"c) & "\" & FileName

        Dim append As Boolean

        If File.Exists(fullName) Then
            append = True
        Else
            append = False
        End If

        Dim retry As Integer = 0

        ' An IOException, such as another writer holding the file, is retried after 100 ms; the
        ' rethrow happens once retry exceeds 30, which allows 32 attempts in all.
        Do
        Try
            Using sw As New StreamWriter(fullName, append, System.Text.Encoding.GetEncoding("shift_jis"))
                sw.WriteLine(New String("*"c, 80))
                sw.WriteLine("[日時] {0}", current.ToString("yyyy/MM/dd HH:mm:ss.fff"))
                If kv IsNot Nothing Then
                    ' Hashtable enumeration does not follow insertion order, so the field lines
                    ' may appear in any order.
                    For Each key As Object In kv.Keys
                        sw.WriteLine("{0} : {1}", key, kv(key))
                    Next
                End If
                sw.WriteLine("[メッセージ]")
                sw.WriteLine(message)
            End Using
            Exit Do
        Catch e As IOException
            If retry > 30 Then
                Throw
            End If
            Threading.Thread.Sleep(100)
            retry += 1
        Catch ex As Exception
            Throw
        End Try
        Loop

    End Sub

    ''' <summary>
    ''' Follows the same level check, file naming and retry loop as Logging, but writes one
    ''' bracketed timestamp line without the field table.
    ''' </summary>
    Private Shared Sub LoggingLine(message As String, loggingLevel As Integer)
        If LoadSetting() > 0 Then
            Return
        End If
        If MyConfig.LogLevel > loggingLevel Then
            Return
        End If

        Dim current As Date = Date.Now
        Dim FileName As String = current.ToString(MyConfig.LogOutputFormat) & "-TRC.log"
        Dim fullName As String = MyConfig.LogOutputFolder.TrimEnd("\"c) & "\" & FileName

        Dim append As Boolean

        If File.Exists(fullName) Then
            append = True
        Else
            append = False
        End If

        Dim retry As Integer = 0

        Do
        Try
            Using sw As New StreamWriter(fullName, append, System.Text.Encoding.GetEncoding("shift_jis"))
                Dim str As String = current.ToString("yyyy/MM/dd HH:mm:ss.fff")
                sw.WriteLine("[" & str & "] " & message)
            End Using
            Exit Do
        Catch e As IOException
            If retry > 30 Then
                Throw
            End If
            Threading.Thread.Sleep(100)
            retry += 1
        Catch ex As Exception
            Throw
        End Try
        Loop
    End Sub

    ''' <summary>
    ''' Returns 1 when the config file is absent and 0 after loading it. The file is read fresh on
    ''' every call, so edits to the settings apply without a restart. FileShare.ReadWrite lets the
    ''' read succeed while another process has the file open.
    ''' </summary>
    Private Shared Function LoadSetting() As Integer
        Dim FileName As String = AppDomain.CurrentDomain.BaseDirectory & "LogWriter.Config.xml"
        Dim myReader As New XmlSerializer(GetType(LogWriterSettings))

        If Not File.Exists(FileName) Then
            Return 1
        End If

        Using fileStream As New FileStream(FileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            MyConfig = CType(myReader.Deserialize(fileStream), LogWriterSettings)
            fileStream.Close()
        End Using
        ' An empty folder setting falls back to a "log" folder under the application directory,
        ' and that folder is created if it does not exist, so later writers can assume it is
        ' there.
        If MyConfig.LogOutputFolder.Length < 1 Then
            MyConfig.LogOutputFolder = AppDomain.CurrentDomain.BaseDirectory & "\log"
        End If
        If Not Directory.Exists(MyConfig.LogOutputFolder) Then
            Directory.CreateDirectory(MyConfig.LogOutputFolder)
        End If
        Return 0
    End Function
#End Region

End Class

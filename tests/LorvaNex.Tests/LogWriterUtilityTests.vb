Imports System.IO
Imports System.Text
Imports Xunit

' LogWriterUtility reads LogWriter.Config.xml beside the program (the test assembly's folder) on every call.
Public Class LogWriterUtilityTests
    Implements IDisposable

    Private ReadOnly _configPath As String = AppDomain.CurrentDomain.BaseDirectory & "LogWriter.Config.xml"
    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), "lorvanex-" & Guid.NewGuid().ToString("N"))
    Private Shared ReadOnly SJis As Encoding = Encoding.GetEncoding("shift_jis")

    Private Sub WriteConfig(level As String, Optional retention As String = "10")
        File.WriteAllText(_configPath,
            "<?xml version=""1.0""?><LogWriterSettings>" &
            "<LogOutputFolder>" & _folder & "</LogOutputFolder><LogOutputFormat>yyyyMMdd</LogOutputFormat>" &
            "<LogRetention>" & retention & "</LogRetention><LogOutputLevel>" & level & "</LogOutputLevel></LogWriterSettings>")
    End Sub

    Private Function LogText() As String
        Dim f = Path.Combine(_folder, Date.Now.ToString("yyyyMMdd") & "-TRC.log")
        Return If(File.Exists(f), File.ReadAllText(f, SJis), "")
    End Function

    <Fact>
    Public Sub WritesEntryWithKeysAndLineFormsInShiftJis()
        WriteConfig("0")
        LogWriterUtility.LogInfo("開始しました", LogWriterUtility.LogAddFormTitle("メイン画面", LogWriterUtility.LogAdd("利用者", "yamada")))
        LogWriterUtility.LogLineError("一行エラー")
        Dim text = LogText()
        Assert.Contains("画面名 : メイン画面", text)
        Assert.Contains("利用者 : yamada", text)
        Assert.Contains("ログ出力レベル : INFO", text)
        Assert.Contains("[メッセージ]" & Environment.NewLine & "開始しました", text)
        Assert.Matches("\[\d{4}/\d\d/\d\d \d\d:\d\d:\d\d\.\d{3}\] 一行エラー", text)
    End Sub

    <Fact>
    Public Sub LevelFilterDropsLowerLevelsAndNonNumericMeansInfo()
        WriteConfig("2")
        LogWriterUtility.LogInfo("info-dropped")
        LogWriterUtility.LogLineWarn("warn-kept")
        LogWriterUtility.LogFatal("fatal-kept")
        WriteConfig("abc")
        LogWriterUtility.LogDebug("debug-dropped")
        LogWriterUtility.LogError("error-kept")
        Dim text = LogText()
        Assert.DoesNotContain("info-dropped", text)
        Assert.DoesNotContain("debug-dropped", text)
        Assert.Contains("warn-kept", text)
        Assert.Contains("fatal-kept", text)
        Assert.Contains("ログ出力レベル : ERROR", text)
        Assert.Equal(1, LogWriterUtility.GetLogLevel())
    End Sub

    <Fact>
    Public Sub LogCleanKeepsNewestRetentionFiles()
        WriteConfig("1", "2")
        Directory.CreateDirectory(_folder)
        For i = 1 To 4
            Dim f = Path.Combine(_folder, "2020010" & i & "-TRC.log")
            File.WriteAllText(f, "x")
            File.SetLastWriteTime(f, New Date(2020, 1, i))
        Next
        File.WriteAllText(Path.Combine(_folder, "keep.txt"), "x")
        LogWriterUtility.LogClean()
        Assert.Equal({"20200103-TRC.log", "20200104-TRC.log", "keep.txt"},
                     Directory.GetFiles(_folder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n).ToArray())

        WriteConfig("1", "x")
        For i = 1 To 12
            File.WriteAllText(Path.Combine(_folder, "2019" & i.ToString("00") & "01-SQL.log"), "x")
        Next
        LogWriterUtility.LogClean()
        Assert.Equal(10, Directory.GetFiles(_folder, "*-SQL.log").Length)
    End Sub

    <Fact>
    Public Sub WithoutConfigNothingIsWritten()
        If File.Exists(_configPath) Then File.Delete(_configPath)
        LogWriterUtility.LogError("nothing")
        LogWriterUtility.LogLineInfo("nothing")
        LogWriterUtility.LogClean()
        Assert.Equal("", LogWriterUtility.GetLogFolder())
        Assert.False(Directory.Exists(_folder))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If File.Exists(_configPath) Then File.Delete(_configPath)
        If Directory.Exists(_folder) Then Directory.Delete(_folder, True)
    End Sub
End Class

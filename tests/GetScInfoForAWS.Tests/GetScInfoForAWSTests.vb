Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Threading
Imports System.Xml.Serialization
Imports GetScInfoForAWS
Imports GetScInfoForAWS.Entity.WorkEntity
Imports Xunit

''' <summary>GetScInfoForAWS's jobs, each from MainModule's start, against the local PostgreSQL and S3.</summary>
Public Class GetScInfoForAWSTests
    Private Const Done As String = "管理情報収集処理が終了しました。"

    Public Sub New()
        Helper.Init()
    End Sub

    <Fact>
    Public Sub ManualStartChecksTheSettingsThenOpensBond720()
        Dim dpath = NewFolder(), runEnabled As New List(Of Boolean)
        Dim closeMain As Action(Of Form) = Sub(f)
                                               If TypeOf f Is Bond720 Then runEnabled.Add(Ctl(Of Button)(f, "btnRun").Enabled) : f.Close()
                                           End Sub
        WriteSettings("b", dpath)
        Assert.Empty(RunMain(closeMain))
        WriteSettings("b", dpath, "UpLoadKey=")
        Assert.Equal({"設定ファイルに未記入が存在します。確認してください。"}, RunMain(closeMain))
        WriteSettings("b", dpath, "DbHost=ｌｏｃａｌｈｏｓｔ")
        Assert.Equal({"設定ファイルに半角文字以外が指定されています。確認してください。"}, RunMain(closeMain))
        File.Delete(Path.Combine(ExeDir, "AwsS3ScInfoSetting.config.xml"))
        Assert.StartsWith("AWS設定ファイルが存在しませんでした。", RunMain(closeMain).Single())
        ' A settings error leaves 実行 disabled.
        Assert.Equal({True, False, False, False}, runEnabled)
    End Sub

    <Fact>
    Public Sub AutoModeWithBadSettingsExitsWithMinusOne()
        WriteSettings("b", NewFolder(), "AccessKey=")
        Assert.Equal(255, RunAuto())
    End Sub

    <Fact>
    Public Sub AutoRunUploadsTheDueDefinitionsOnly()
        Dim bucket = NewBucket({Def("a.xml", "0"), Def("b.xml", "1", "1"), Def("c.xml", "9")},
                               Impl("a.xml", "shell", "echo a", "a.txt"), Impl("b.xml", "shell", "echo b", "b.txt"), Impl("c.xml", "shell", "echo c", "c.txt"))
        WriteSettings(bucket, NewFolder())
        Dim log = Path.Combine(ExeDir, "log", Today.ToString("yyyyMMdd") & "-TRC.log")
        If File.Exists(log) Then File.Delete(log)
        Assert.Equal(0, RunAuto())
        ' The shipped LogWriter.Config.xml: the start is in the day's log beside the program.
        Assert.Contains("管理情報収集ツール（AWS）起動処理を開始しました。", File.ReadAllText(log, Encoding.GetEncoding("shift_jis")))
        Dim first = Uploaded(bucket).Single()
        Assert.Matches("^ul/GetInfo_\d{14}\.lzh$", first.Key)
        Assert.All({"a.txt", "b.txt", "c.txt"}, Sub(n) Assert.Contains(n, first.Value))
        Thread.Sleep(1100)
        ' Later the same day: the first-of-the-day and every-N-days definitions are not due, the ad hoc one is.
        Assert.Equal(0, RunAuto())
        Dim second = Uploaded(bucket).Single(Function(kv) kv.Key <> first.Key).Value
        Assert.Contains("c.txt", second)
        Assert.DoesNotContain("a.txt", second)
        Assert.DoesNotContain("b.txt", second)
    End Sub

    <Fact>
    Public Sub AutoRunWithTheSystemProxyReachesS3()
        ' No system proxy here: types 1 (system proxy) and 3 (its user and password) connect directly.
        Dim bucket = NewBucket({Def("p.xml", "9")}, Impl("p.xml", "shell", "echo p", "p.txt"))
        WriteSettings(bucket, NewFolder(), "ProxyAuthType=1")
        Assert.Equal(0, RunAuto())
        Assert.Single(Uploaded(bucket))
        WriteSettings(bucket, NewFolder(), "ProxyAuthType=3", "ProxyUser=user", "ProxyPassword=" & New WkEntityProxySettingFile With {.SetProxyPassword = "pass"}.ProxyPassword)
        Assert.Equal(0, RunAuto())
        Assert.Equal(2, Uploaded(bucket).Count)
    End Sub

    <Fact>
    Public Sub ManualRunWritesEachStepKindsOutput()
        Dim dpath = NewFolder(), src = NewFolder(), exe = Path.Combine(ExeDir, "GetScInfoForAWS.exe")
        File.WriteAllText(Path.Combine(src, "marker.txt"), "m")
        Dim bucket = NewBucket({Def("steps.xml", "0")},
                               Impl("steps.xml", "sql", "select name from t_info", "sql_info.txt", "dir", src, "dir.txt",
                                    "copy", Path.Combine(src, "marker.txt"), "copy.txt", "ver", "%Apath%/GetScInfoForAWS.exe", "ver.txt", "shell", "echo hello", "shell.txt", "datacopy", "t_info", "datacopy.txt"))
        WriteSettings(bucket, dpath)
        Dim msgs = RunMain(Sub(f)
                               If TypeOf f Is Bond720 Then Ctl(Of Button)(f, "btnRun").PerformClick() : f.Close()
                           End Sub)
        Assert.Equal({Done}, msgs)
        ' The outputs are in the uploaded archive; the work folder is gone.
        Assert.Empty(Directory.GetDirectories(Path.Combine(dpath, "GETINFO_AUTO"), "GetInfo_*"))
        Dim out = Uploaded(bucket).Single().Value
        Assert.Matches("<抽出結果>\s+name\s+-+\s+abc", out("sql_info.txt"))
        Assert.Contains("marker.txt", out("dir.txt"))
        Assert.Equal("m", out("copy\marker.txt"))
        Assert.Contains("FileVersion : " & FileVersionInfo.GetVersionInfo(exe).FileVersion, out("ver.txt"))
        Assert.Contains("hello", out("shell.txt"))
        Assert.Equal("abc", out("t_info.csv").Trim())
    End Sub

    <Fact>
    Public Sub ManualRunReportsWhatStopsIt()
        Dim run As Action(Of Form) = Sub(f)
                                         If TypeOf f Is Bond720 Then Ctl(Of Button)(f, "btnRun").PerformClick() : f.Close()
                                     End Sub
        WriteSettings("b", NewFolder(), "DbPort=1")
        Assert.Equal({"指定されたDBに接続できませんでした。設定内容を確認してください。"}, RunMain(run))
        WriteSettings("getinfo-no-such-bucket", NewFolder())
        Assert.Equal({"AWS接続処理で問題が発生しました。"}, RunMain(run))
    End Sub

    <Fact>
    Public Sub SettingsRefuseBadValuesThenSaveWithSecretsEncrypted()
        Dim dpath = NewFolder(), bucket = NewBucket({}), proxyItems As New List(Of Integer)
        WriteSettings(bucket, dpath)
        Dim msgs = RunMain(
            Sub(f)
                If TypeOf f Is Bond720 Then
                    Ctl(Of Button)(f, "btnSetting").PerformClick()
                    Ctl(Of Button)(f, "btnSetting").PerformClick()
                    f.Close()
                ElseIf TypeOf f Is Bon720S AndAlso proxyItems.Count = 0 Then
                    proxyItems.Add(Ctl(Of ComboBox)(f, "cmbProxyAuthType").Items.Count)
                    Ctl(Of TextBox)(f, "txtDPath").Text = Path.Combine(dpath, "none")
                    Ctl(Of Button)(f, "btnSUp").PerformClick()
                    Ctl(Of TextBox)(f, "txtDPath").Text = dpath
                    Ctl(Of TextBox)(f, "txtDbPassword").Text = "wrong"
                    Ctl(Of Button)(f, "btnSUp").PerformClick()
                    Ctl(Of TextBox)(f, "txtDbPassword").Text = Env("SC_PGPASSWORD")
                    Ctl(Of Button)(f, "btnSUp").PerformClick()
                ElseIf TypeOf f Is Bon720S Then
                    ' After a save the proxy list comes from m_hanyo_m.
                    proxyItems.Add(Ctl(Of ComboBox)(f, "cmbProxyAuthType").Items.Count)
                    f.Close()
                End If
            End Sub)
        Assert.Equal({"指定されたフォルダが見つかりません。", "指定されたDBに接続できませんでした。設定内容を確認してください。",
                      "設定を更新します。" & vbNewLine & "実行してもよろしいですか？"}, msgs)
        Assert.Equal({4, 4}, proxyItems)
        Dim aws = Read(Of WkEntityAwsS3ConfigFile)("AwsS3ScInfoSetting.config.xml")
        Dim scinfo = Read(Of WkEntityScInfoConfigFile)("GetScInfoForAWS.config.xml")
        Assert.NotEqual("testing", aws.SecretKey)
        Assert.Equal("testing", aws.GetSecretKey)
        Assert.NotEqual(Env("SC_PGPASSWORD"), scinfo.DbPass)
        Assert.Equal(Env("SC_PGPASSWORD"), scinfo.GetDbPassword)
    End Sub

    <Fact>
    Public Sub ShiftSettingsAsksTheDatePasswordForAdminSettings()
        WriteSettings("b", NewFolder())
        Dim adminPanel As Boolean? = Nothing
        Dim msgs = RunMain(
            Sub(f)
                If TypeOf f Is Bond720 Then
                    ShiftKey(True)
                    Ctl(Of Button)(f, "btnSetting").PerformClick()
                    f.Close()
                ElseIf TypeOf f Is Bond901 Then
                    ShiftKey(False)
                    Ctl(Of TextBox)(f, "txtPassword").Text = "12345678"
                    Ctl(Of Button)(f, "btnOK").PerformClick()
                    Ctl(Of TextBox)(f, "txtPassword").Text = Weekday(Today) & StrReverse(Today.ToString("yyyyMMdd"))
                    Ctl(Of Button)(f, "btnOK").PerformClick()
                ElseIf TypeOf f Is Bon720S Then
                    adminPanel = Ctl(Of Panel)(f, "pnlAws").Visible
                    f.Close()
                End If
            End Sub)
        Assert.Equal({"パスワードが間違っています。" & vbCrLf & "正しいパスワードを入力して下さい。"}, msgs)
        Assert.True(adminPanel)
    End Sub

    Private Function Read(Of T)(name As String) As T
        Using fs As New FileStream(Path.Combine(ExeDir, name), FileMode.Open)
            Return CType(New XmlSerializer(GetType(T)).Deserialize(fs), T)
        End Using
    End Function

    ''' <summary>Holds or releases Shift in Mono's X11 keyboard state, which Control.ModifierKeys reads.</summary>
    Private Shared Sub ShiftKey(down As Boolean)
        Dim driver = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11")
        Dim keyboard = driver.GetField("Keyboard", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim table = CType(keyboard.GetType().GetField("key_state_table", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(keyboard), Byte())
        table(&H10) = If(down, CByte(&H80), CByte(0))
    End Sub
End Class

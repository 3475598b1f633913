Imports System.IO
Imports SmartCatTools.Entity.BoundaryEntity

''' <summary>Each test starts NoticeForSmartCat from MainModule (as a child process, see Driver) against the local notice server.</summary>
Public Class NoticeTests
    Private Const Link As String = "https://www.example.com/notice/maintenance.html"

    <Fact>
    Public Sub Start_FetchesNewerListsAndGreysReadRows()
        Using app As New AppRun
            ' SmartCat: the local copy is newer than the server's, so it stays; GaldenexHd is fetched.
            app.Setting("SmartCatFileLastWriteTime") = "9999/12/31 00:00:00"
            Directory.CreateDirectory(Path.GetDirectoryName(app.NoticeFile("x")))
            File.WriteAllText(app.NoticeFile("smartcat.json"), "[{""Display_Date"":""2000.01.01"",""Title"":""古いお知らせ"",""Link_url"":""""}]")
            File.WriteAllText(app.NoticeFile("important_read.json"), "[{""Title"":""システムメンテナンスのお知らせ"",""Link_Url"":""" & Link & """}]")
            Assert.Equal(0, app.Start(NameOf(Scripts.ShowLists)))
            Assert.True(File.Exists(app.NoticeFile("important.json")))
            Assert.Matches("^\d{4}/\d\d/\d\d \d\d:\d\d:\d\d$", app.Setting("GaldenexHdFileLastWriteTime"))
            Assert.Equal("9999/12/31 00:00:00", app.Setting("SmartCatFileLastWriteTime"))
            Assert.NotEqual("", app.Setting("LastCheckTime"))
        End Using
    End Sub

    <Fact>
    Public Sub OpenNotice_LinkStartsBrowserElseShowsDetail()
        Using app As New AppRun
            Assert.Equal(0, app.Start(NameOf(Scripts.OpenNotices)))
            Assert.Equal(Link, File.ReadAllText(Path.Combine(app.Root, "opened.txt")).Trim())
            Dim saved As String = File.ReadAllText(app.NoticeFile("important_read.json"))
            Assert.Contains("システムメンテナンスのお知らせ", saved)
            Assert.Contains("配送料金改定のお知らせ", saved)
        End Using
    End Sub

    <Fact>
    Public Sub ReadAll_SavedOnCloseAndRestored_AutoThenEnds()
        Using app As New AppRun
            Assert.Equal(0, app.Start(NameOf(Scripts.ReadAll)))
            Assert.Equal(2, File.ReadAllText(app.NoticeFile("important_read.json")).Split({"""Title"""}, StringSplitOptions.None).Length - 1)
            Assert.Contains("新バージョン公開のお知らせ", File.ReadAllText(app.NoticeFile("important_sc_read.json")))
            Assert.Equal(0, app.Start(Nothing, "AUTO"))
            Assert.Contains("未読なしのため、終了しました。", app.Log())
        End Using
    End Sub

    <Fact>
    Public Sub NextDayOff_EndsAutoToday_LaterClearsIt()
        Using app As New AppRun
            Assert.Equal(0, app.Start(NameOf(Scripts.NextDay)))
            Assert.Equal(Now.ToString("yyyyMMdd"), app.Setting("YokujituTutiOff"))
            Assert.Equal(0, app.Start(Nothing, "auto"))
            Assert.Contains("「翌日まで通知しない」のため終了しました。", app.Log())
            Assert.Equal(0, app.Start(NameOf(Scripts.Later)))
            Assert.Equal("", app.Setting("YokujituTutiOff"))
            ' unread notices: AUTO shows the window
            Assert.Equal(0, app.Start(NameOf(Scripts.CloseWindow), "AUTO"))
        End Using
    End Sub

    <Fact>
    Public Sub Auto_NotificationOff_UnknownArgument_MissingConfig()
        Using app As New AppRun
            app.Setting("TutiFlag") = "0"
            Assert.Equal(0, app.Start(Nothing, "AUTO"))
            Assert.Contains("「通知オフ」のため終了しました。", app.Log())
            Assert.Equal(255, app.Start(Nothing, "NOW"))
            Assert.Contains("未定義のオプションが指定されました。VALUE：NOW", app.Log())
            Dim urls As String = Path.Combine(app.Bin, "noticeURL.config.xml")
            File.Delete(urls)
            Assert.Equal(255, app.Start(Nothing, "AUTO"))
            Assert.Contains("設定ファイルが不足しているため、起動できません。File：" & urls, app.Log())
            File.Delete(app.ProxyFile)
            Assert.Equal(255, app.Start(Nothing, "AUTO"))
            Assert.Contains("設定ファイルが不足しているため、起動できません。File：" & app.ProxyFile, app.Log())
        End Using
    End Sub

    <Fact>
    Public Sub Settings_SavesProxyWithEncryptedPassword()
        Using app As New AppRun
            Assert.Equal(0, app.Start(NameOf(Scripts.SaveProxy)))
            Dim xml As String = File.ReadAllText(app.ProxyFile)
            Assert.Contains("<ProxyAuthType>3</ProxyAuthType>", xml)
            Assert.Contains("<ProxyUser>proxyuser</ProxyUser>", xml)
            Assert.Contains("<ProxyPassword>6972C45F4EC4DA2F8D55FEA7F5D0A46B</ProxyPassword>", xml)
        End Using
    End Sub

    <Fact>
    Public Sub ShiftSettings_AsksPasswordThenSavesDataFolder()
        Using app As New AppRun
            Directory.CreateDirectory(Path.Combine(app.Root, "data2"))
            Assert.Equal(0, app.Start(NameOf(Scripts.AdminSettings)))
            Assert.Equal(Path.Combine(app.Root, "data2"), app.Setting("PathUserSetting"))
        End Using
    End Sub
End Class

''' <summary>What a test does in the window; runs inside the program's process (see Driver).</summary>
Public Class Scripts
    Private Shared Function Notice(dgv As DataGridView, row As Integer) As BnEntityNoticeList
        Return CType(dgv.Rows(row).DataBoundItem, BnEntityNoticeList)
    End Function

    Public Shared Sub ShowLists(main As Form)
        Dim imp As DataGridView = Ctl(Of DataGridView)(main, "dgvGaldenexHdImp")
        Dim sc As DataGridView = Ctl(Of DataGridView)(main, "dgvSmartCatInfo")
        Assert.Equal(2, imp.Rows.Count)
        Assert.Equal("配送料金改定のお知らせ" & vbCrLf & "6月1日から", imp.Rows(1).Cells("colYhdShowTitle").FormattedValue)
        Assert.Equal({"1", "0"}, {Notice(imp, 0).ReadFlag, Notice(imp, 1).ReadFlag})
        Assert.Equal("古いお知らせ", sc.Rows(0).Cells("colScShowTitle").FormattedValue)
        ' (Mono shares the RowTemplate's style among the rows, so there the unread row turns grey as well.)
        OnUI(main, Sub() imp.Refresh())
        Assert.Equal(Color.LightGray, imp.Rows(0).DefaultCellStyle.BackColor)
        CloseForm(main)
    End Sub

    Public Shared Sub OpenNotices(main As Form)
        GridClick(main, "dgvGaldenexHdImp", 0, "colYhdShowTitle", True)
        GridClick(main, "dgvGaldenexHdImp", 1, "colYhdLink", False)
        Dim detail As Form = WaitForm("Bond750S01")
        Assert.Equal("配送料金改定のお知らせ" & vbCrLf & "6月1日から", Ctl(Of TextBox)(detail, "txtNaiyo").Text)
        CloseForm(detail)
        CloseForm(main)
    End Sub

    Public Shared Sub ReadAll(main As Form)
        Press(main, "btnReadAll")
        CloseForm(main)
    End Sub

    Public Shared Sub NextDay(main As Form)
        Press(main, "btnYokujituTutiOff")
        WaitClosed(main)
    End Sub

    Public Shared Sub Later(main As Form)
        Press(main, "btnAtoHyoji")
        WaitClosed(main)
    End Sub

    Public Shared Sub CloseWindow(main As Form)
        CloseForm(main)
    End Sub

    Public Shared Sub SaveProxy(main As Form)
        Press(main, "btnSettings")
        Dim st As Form = WaitForm("BondC01S")
        Assert.False(Ctl(Of Control)(st, "pnlSystemSettings").Visible)
        OnUI(st, Sub()
                     Ctl(Of ComboBox)(st, "cmbProxy").SelectedValue = "3"
                     Ctl(Of TextBox)(st, "txtProxyUser").Text = ""
                 End Sub)
        Press(st, "btnRegist")
        Assert.Contains("プロキシ認証ユーザ名", Answer(DialogResult.OK))
        OnUI(st, Sub()
                     Ctl(Of TextBox)(st, "txtProxyUser").Text = "proxyuser"
                     Ctl(Of TextBox)(st, "txtProxyPassword").Text = "password"
                 End Sub)
        Press(st, "btnRegist")
        Answer(DialogResult.Yes)
        Assert.Equal("処理が正常に完了しました。", Answer(DialogResult.OK))
        WaitClosed(st)
        ' opened again it shows what was saved (password decrypted); 終了 closes it
        Press(main, "btnSettings")
        st = WaitForm("BondC01S")
        OnUI(st, Sub() Assert.Equal({"3", "proxyuser", "password"}, {CStr(Ctl(Of ComboBox)(st, "cmbProxy").SelectedValue), Ctl(Of TextBox)(st, "txtProxyUser").Text, Ctl(Of TextBox)(st, "txtProxyPassword").Text}))
        Press(st, "btnExit")
        WaitClosed(st)
        CloseForm(main)
    End Sub

    Public Shared Sub AdminSettings(main As Form)
        SetShift(True)
        Press(main, "btnSettings")
        Dim pw As Form = WaitForm("Bond901")
        SetShift(False)
        OnUI(pw, Sub() Ctl(Of TextBox)(pw, "txtPassword").Text = "0")
        Press(pw, "btnOK")
        Assert.Contains("パスワードが間違っています。", Answer(DialogResult.OK))
        OnUI(pw, Sub() Ctl(Of TextBox)(pw, "txtPassword").Text = Weekday(Today) & StrReverse(Today.ToString("yyyyMMdd")))
        Press(pw, "btnOK")
        Dim st As Form = WaitForm("BondC01S")
        Assert.True(Ctl(Of Control)(st, "pnlSystemSettings").Visible)
        Dim data2 As String = Path.Combine(Path.GetDirectoryName(Path.GetDirectoryName(Path.GetDirectoryName(AppDomain.CurrentDomain.BaseDirectory))), "data2")
        OnUI(st, Sub() Ctl(Of TextBox)(st, "txtPathUserSetting").Text = data2)
        Press(st, "btnPathUserSetting")
        Dim folder As Form = WaitForm("DialogForm")
        OnUI(folder, Sub() folder.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick())
        WaitClosed(folder)
        OnUI(st, Sub() Assert.Equal(data2, Ctl(Of TextBox)(st, "txtPathUserSetting").Text))
        Press(st, "btnRegist")
        Answer(DialogResult.Yes)
        Assert.Equal("処理が正常に完了しました。", Answer(DialogResult.OK))
        WaitClosed(st)
        CloseForm(main)
    End Sub
End Class

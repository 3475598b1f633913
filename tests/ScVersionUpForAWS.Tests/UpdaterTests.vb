Imports System.IO
Imports System.Xml.Linq
Imports SmartCatTools.Utility
Imports Xunit

''' <summary>
''' ScVersionUpForAWS from its Sub Main: the start and its checks, the batch modes, and the
''' updater window's jobs (update, postpone, exit, settings).
''' </summary>
Public Class UpdaterTests
    Implements IDisposable

    Public Sub New()
        Reset()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Root, True)
    End Sub

    <Fact>
    Public Sub WindowShowsVersionsPendingReleasesAndOtherSessions()
        Publish(120, 100, 110, 120, 130)
        Dim out As List(Of String) = Nothing
        Using other = Connect()
            Using cmd As New Npgsql.NpgsqlCommand("SET application_name = ''", other)
                cmd.ExecuteNonQuery()
            End Using
            Assert.Equal(0, Run("", "ShowAndExit", out))
        End Using
        Assert.Equal("4.3.0(000000100)", Seen(out, "lblCurrentServerVersion"))
        Assert.Equal("4.3.0(000000100)", Seen(out, "lblCurrentClientVersion"))
        Assert.Equal("4.3.120(000000120)", Seen(out, "lblLatestServerVersion"))
        Assert.Equal("True", Seen(out, "btnExceute"))
        Assert.Equal("110,120", Seen(out, "dgvReleaseList"))
        Assert.Equal("1", Seen(out, "dgvDbSession"))
        ' the start added this terminal's row at the server's version
        Assert.Equal("4.3.0/100", VersionRow("2"))
        Assert.Empty(Boxes(out))
    End Sub

    <Fact>
    Public Sub StartStopsOnMissingSettingsOldSmartCatOrInitialSupportNumber()
        Publish(120, 110, 120)
        Dim out As List(Of String) = Nothing
        File.Delete(Path.Combine(Bin, "AwsS3Key.config.xml"))
        Assert.Equal(-1, Run("", "AnswerBoxes", out))
        Assert.Equal({"設定ファイルが不足しているため、起動できません。（AwsS3Key.config.xml）"}, Boxes(out))

        Reset()
        Publish(120, 110, 120)
        File.Copy(GetType(FactAttribute).Assembly.Location, Path.Combine(APath, "SmartCat.exe"), True)
        Assert.Equal(-1, Run("", "AnswerBoxes", out))
        Assert.StartsWith("対象外のバージョンです。 Version：2.", Boxes(out).Single())

        Reset()
        Publish(120, 110, 120)
        Db("UPDATE m_hanyo_m SET naiyo1_char = 'Sc_0000' WHERE hanyo_code = 'SUPPORT_KANRI_BANGO'")
        Assert.Equal(-1, Run("", "AnswerBoxes", out))
        Assert.Equal({"サポート管理番号が取得できませんでした。"}, Boxes(out))
    End Sub

    <Fact>
    Public Sub BatchModesEndWithTheirCodes()
        Publish(120, 110, 120)
        Dim out As List(Of String) = Nothing
        Assert.Equal(-1, Run("MODE=X", Nothing, out))
        Assert.Equal(1, Run("BATCH=VERCHK", Nothing, out))
        ' at log level 0 (Debug) a batch run shows no box either
        Dim logConfig = Path.Combine(Bin, "LogWriter.Config.xml")
        File.WriteAllText(logConfig, File.ReadAllText(logConfig).Replace("<LogOutputLevel>1<", "<LogOutputLevel>0<"))
        Assert.Equal(1, Run("BATCH=VERCHK", Nothing, out))
        ' AUTO with a pending update shows the window
        Assert.Equal(0, Run("BATCH=AUTO", "ShowAndExit", out))
        Assert.Equal("110,120", Seen(out, "dgvReleaseList"))

        Publish(100, 100)
        Assert.Equal(0, Run("BATCH=VERCHK", Nothing, out))
        Assert.Equal(0, Run("BATCH=AUTO", Nothing, out))

        Delete("up-to-date/Sc_1234.xml")
        Assert.Equal(-1, Run("BATCH=VERCHK", Nothing, out))
        Assert.Contains("戻り値(-1)", Log())
    End Sub

    <Fact>
    Public Sub PostponeWritesNextConfirmDateAndAutoSkipsUntilThen()
        Publish(120, 110, 120)
        Dim out As List(Of String) = Nothing
        Assert.Equal(0, Run("", "Postpone", out))
        Assert.Equal("7日後に表示する", Seen(out, "btnAtLatter"))
        Assert.Equal(0, Run("BATCH=AUTO", Nothing, out))
        Assert.Contains("更新表示SKIP", Log())
    End Sub

    <Fact>
    Public Sub UpdateBacksUpAndAppliesSqlAndFilePatches()
        Publish(120, 100, 110, 120)
        UpdateFileList(110, PatchFile(110, 1, "01", "1", Nothing, "AutoExec.sql", "CREATE TABLE verup_applied (seq integer); INSERT INTO verup_applied VALUES (110);"))
        UpdateFileList(120, PatchFile(120, 1, "02", "2", Nothing, "doc/readme.txt", "release 120"),
                            PatchFile(120, 2, "02", "3", Nothing, "data.txt", "data 120"))
        Dim out As List(Of String) = Nothing
        Assert.Equal(100, Run("", "Update", out))
        Assert.Equal("バージョンアップが終了しました。", Boxes(out)(2))
        Assert.Equal("4.3.120/120", VersionRow("1"))
        Assert.Equal("4.3.120/120", VersionRow("2"))
        Assert.Equal("4.3.0", DbValue("SELECT naiyo4_char FROM m_hanyo_m WHERE hanyo_code = 'VERUP_SYS_VERSION' AND key1_char = '1'"))
        Assert.Equal(110, DbValue("SELECT seq FROM verup_applied"))
        Assert.Equal("release 120", File.ReadAllText(Path.Combine(APath, "doc", "readme.txt")))
        Assert.Equal("data 120", File.ReadAllText(Path.Combine(DPath, "data.txt")))
        Dim backup = Directory.GetDirectories(Path.Combine(AppData, "Backup")).Single()
        Assert.Equal({"Apath.zip", "Dpath.zip", "SlipPrintSystem.dmp.gz", "SlipPrintSystem.log"}, Directory.GetFiles(backup).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal))
    End Sub

    <Fact>
    Public Sub WrongHashStopsTheUpdateAndRollsBack()
        Publish(120, 100, 110, 120)
        UpdateFileList(110, PatchFile(110, 1, "01", "1", Nothing, "AutoExec.sql", "CREATE TABLE verup_applied (seq integer);"))
        UpdateFileList(120, PatchFile(120, 1, "02", "2", New String("0"c, 64), "doc/readme.txt", "release 120"))
        Dim out As List(Of String) = Nothing
        Assert.Equal(100, Run("", "Update", out))
        Assert.Equal("バージョンアップが失敗しました。", Boxes(out)(2))
        Assert.Contains("ダウンロードファイルの整合性チェックで問題", Seen(out, "dgvLogs"))
        Assert.Equal("4.3.0/100", VersionRow("1"))
        Assert.Equal(DBNull.Value, DbValue("SELECT to_regclass('verup_applied')"))
        Assert.False(File.Exists(Path.Combine(APath, "doc", "readme.txt")))
        ' the lock is free again
        Using c = Connect(), tr = c.BeginTransaction(), cmd As New Npgsql.NpgsqlCommand("SELECT 1 FROM m_hanyo_m WHERE hanyo_code = 'VERUP_LOCK_REC' FOR UPDATE NOWAIT", c, tr)
            Assert.Equal(1, cmd.ExecuteScalar())
        End Using
    End Sub

    <Fact>
    Public Sub ExitAsksOnVersionMismatchAndReportsAnotherTerminalsServerUpdate()
        Publish(120, 110, 120)
        Db("UPDATE m_hanyo_m SET naiyo1_char = '4.3.110', naiyo2_char = '110' WHERE hanyo_code = 'VERUP_SYS_VERSION'")
        Db("INSERT INTO m_hanyo_m (hanyo_code, hanyo_key, key1_char, key2_char, naiyo1_char, naiyo2_char) VALUES ('VERUP_SYS_VERSION', 2, '2', @p0, '4.3.100', '100')", HostName)
        Dim out As List(Of String) = Nothing
        Using c = Connect(), tr = c.BeginTransaction(), cmd As New Npgsql.NpgsqlCommand("SELECT 1 FROM m_hanyo_m WHERE hanyo_code = 'VERUP_LOCK_REC' FOR UPDATE", c, tr)
            cmd.ExecuteScalar()
            Assert.Equal(0, Run("", "ExitAsks", out))
        End Using
        Dim boxes = TestEnv.Boxes(out)
        Assert.Equal(3, boxes.Count)
        Assert.StartsWith("サーバーとバージョンが異なります。", boxes(0))
        Assert.Equal(boxes(0), boxes(1))
        Assert.StartsWith("他の端末でサーバーのバージョンアップ中です。", boxes(2))
    End Sub

    <Fact>
    Public Sub SettingsSaveProxyAndInAdminModeTheSmartCatFolders()
        Publish(120, 110, 120)
        Dim newA = Path.Combine(Root, "SmartCatA"), newD = Path.Combine(Root, "SmartCatD")
        Directory.CreateDirectory(newA)
        Directory.CreateDirectory(newD)
        File.Copy(Path.Combine(APath, "SmartCat.exe"), Path.Combine(newA, "SmartCat.exe"))
        Dim out As List(Of String) = Nothing
        Assert.Equal(0, Run("", "Settings", out, "SCVERUP_APATH", newA, "SCVERUP_DPATH", newD))
        Assert.Equal({"False", "True"}, out.Where(Function(l) l.StartsWith("pnlSystemSettings=")).Select(Function(l) l.Substring(18)))
        Assert.Equal(2, Boxes(out).Where(Function(b) b = "設定が変更されました。アプリケーションを再起動してください。").Count())
        Dim proxy = XElement.Load(ProxyFile)
        Assert.Equal("3", proxy.Element("ProxyAuthType").Value)
        Assert.Equal("puser", proxy.Element("ProxyUser").Value)
        Assert.Equal("ppass", TripleDes.DecryptString(proxy.Element("ProxyPassword").Value))

        ' the next start works in the folders saved
        File.WriteAllText(ProxyFile, "<WkEntityProxySettingFile><ProxyAuthType>0</ProxyAuthType></WkEntityProxySettingFile>")
        Run("BATCH=VERCHK", Nothing, out)
        Assert.Contains("スマートCat APATH:" & newA, Log())
        Assert.Contains("スマートCat DPATH:" & newD, Log())
    End Sub

End Class

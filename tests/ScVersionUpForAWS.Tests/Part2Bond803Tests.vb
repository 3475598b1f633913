Imports System.IO
Imports SmartCatTools
Imports Xunit

''' <summary>
''' ＤＢメンテナンス (Bond803) shown as a screen of its own and worked with its F1 (実行) button:
''' backup to a folder with pg_dump, restore with pg_restore after the password, 検索処理の最適化.
''' </summary>
Public Class Part2Bond803Tests

    <Fact>
    Public Sub BackupAsksBeforeOverwritingRestoreBringsTheDumpBackAndOptimizeReportsSuccess()
        Dim si = Part2Env.NewSharedInfo()
        Part2Env.Db("INSERT INTO m_hanyo_h (hanyo_code, hanyo_name) VALUES ('P2', 'before')")
        Dim dumpDir = Path.Combine(Part2Env.Root, "dump")
        Directory.CreateDirectory(dumpDir)
        Dim dump = Path.Combine(dumpDir, "SlipPrintSystem.dmp.gz")
        Dim answer As DialogResult = DialogResult.Yes

        Using f As New Bond803 With {.SharedInfo = si}, closer As New Part2Closer(Function(t) answer)
            f.Show()
            Application.DoEvents()
            Dim txtExport = f.Controls.Find("txtExport", True)(0)
            txtExport.Text = dumpDir

            Part2Env.PressKey(f, Keys.F1)
            Assert.True(File.Exists(dump))
            Assert.Contains("pg_dump", File.ReadAllText(Path.Combine(dumpDir, "SlipPrintSystem.log")))
            Assert.StartsWith("処理を開始します。", closer.Texts(0))
            Assert.StartsWith("バックアップが終了しました。", closer.Texts(1))

            ' the dump exists: the question changes, and No leaves it as it is
            Dim written = File.GetLastWriteTimeUtc(dump)
            answer = DialogResult.No
            Part2Env.PressKey(f, Keys.F1)
            Assert.StartsWith("指定されたファイルは既に存在します。", closer.Texts(2))
            Assert.Equal(written, File.GetLastWriteTimeUtc(dump))

            ' restore (after the password) brings back the row as it was at the backup
            answer = DialogResult.OK
            Part2Env.Db("UPDATE m_hanyo_h SET hanyo_name = 'after'")
            CType(f.Controls.Find("rdoProcTypeRestore", True)(0), RadioButton).Checked = True
            Part2Env.PressKey(f, Keys.F1)
            Assert.StartsWith("復元が終了しました。", closer.Texts(3))
            Assert.Equal("before", Part2Env.Db("SELECT hanyo_name FROM m_hanyo_h WHERE hanyo_code = 'P2'"))

            ' 検索処理の最適化: VACUUM ANALYZE after the question, then the success message
            answer = DialogResult.Yes
            CType(f.Controls.Find("rdoProcTypeGather", True)(0), RadioButton).Checked = True
            Part2Env.PressKey(f, Keys.F1)
            Assert.StartsWith("処理を開始します。", closer.Texts(4))
            Assert.Equal("処理が正常に完了しました。", closer.Texts(5))
            Assert.NotNull(Part2Env.Db("SELECT last_vacuum FROM pg_stat_user_tables WHERE relname = 'm_hanyo_h'"))
        End Using
    End Sub

    <Fact>
    Public Sub BackupToAFolderThatDoesNotExistIsRefused()
        Dim si = Part2Env.NewSharedInfo()
        Dim missing = Path.Combine(Part2Env.Root, "no-such-folder")

        Using f As New Bond803 With {.SharedInfo = si}, closer As New Part2Closer(Function(t) DialogResult.Yes)
            f.Show()
            Application.DoEvents()
            f.Controls.Find("txtExport", True)(0).Text = missing
            Part2Env.PressKey(f, Keys.F1)
            Assert.StartsWith("バックアップに失敗しました。", closer.Texts.Last())
        End Using
        Assert.False(Directory.Exists(missing))
    End Sub

End Class

Imports System.IO
Imports System.Threading
Imports Amazon.S3.Model
Imports Sc_Aws.Utility
Imports Xunit

''' <summary>Each job of the ScAws form run against the local S3 server as a user runs it.</summary>
Public Class ScAwsFormTests
    Private Const Done As String = "AWS送受信処理が終了しました。"

    <Fact>
    Public Sub UploadPutsTheFileUnderTheKey()
        Dim bucket = NewBucket(), file = NewFile("a.csv", "1,2"), rv As String = Nothing
        Dim msgs = RunForm(Sub(f) Fill(f, bucket, "data", {"rdbUpLoad"}, "txtUpLoadFile", file), rv)
        Assert.Equal({Done}, msgs)
        Assert.Equal("0", rv)
        Assert.Equal({"data/a.csv"}, Keys(bucket))
        ' A key ending in "/" names the same folder, not the bucket root.
        Dim bucket2 = NewBucket()
        msgs = RunForm(Sub(f) Fill(f, bucket2, "data/", {"rdbUpLoad"}, "txtUpLoadFile", file), rv)
        Assert.Equal({Done}, msgs)
        Assert.Equal({"data/a.csv"}, Keys(bucket2))
    End Sub

    <Fact>
    Public Sub DownloadFileUnpacksAZipWithShiftJisNames()
        Dim src = NewFolder(), zip = Path.Combine(NewFolder(), "pack.zip"), bucket = NewBucket()
        File.WriteAllText(Path.Combine(src, "日本語.txt"), "あいう")
        Call New LibZipUtility().compressZip_Folder(src, zip)
        S3.PutObject(New PutObjectRequest With {.BucketName = bucket, .Key = "data/pack.zip", .FilePath = zip})
        Dim dl = Path.Combine(NewFolder(), "dl"), rv As String = Nothing
        Dim msgs = RunForm(Sub(f) Fill(f, bucket, "data", {"rdbDownLoad", "rdbFile"}, "txtDownLoadFolder", dl, "txtDownLoadFileName", "pack.zip"), rv)
        Assert.Equal({Done}, msgs)
        Assert.True(File.Exists(Path.Combine(dl, "pack.zip")))
        Assert.Equal("あいう", File.ReadAllText(Path.Combine(dl, "pack", "日本語.txt")))
        ' A key ending in "/" names the same folder.
        dl = Path.Combine(NewFolder(), "dl")
        msgs = RunForm(Sub(f) Fill(f, bucket, "data/", {"rdbDownLoad", "rdbFile"}, "txtDownLoadFolder", dl, "txtDownLoadFileName", "pack.zip"), rv)
        Assert.Equal({Done}, msgs)
        Assert.True(File.Exists(Path.Combine(dl, "pack.zip")))
    End Sub

    <Fact>
    Public Sub DownloadFolderKeepsSubfolders()
        Dim bucket = NewBucket("data/a.txt", "data/sub/c.txt", "other/x.txt")
        Dim dl = Path.Combine(NewFolder(), "dl"), rv As String = Nothing
        Dim msgs = RunForm(Sub(f) Fill(f, bucket, "data", {"rdbDownLoad", "rdbFolder"}, "txtDownLoadFolder", dl), rv)
        Assert.Equal({Done}, msgs)
        Assert.Equal("data/a.txt", File.ReadAllText(Path.Combine(dl, "a.txt")))
        Assert.Equal("data/sub/c.txt", File.ReadAllText(Path.Combine(dl, "sub", "c.txt")))
        Assert.Equal(2, Directory.GetFiles(dl, "*", SearchOption.AllDirectories).Length)
    End Sub

    <Fact>
    Public Sub FileListShowsTheKeysWithTheExtension()
        Dim bucket = NewBucket("data/a.csv", "data/b.txt", "data/c.CSV", "other/d.csv"), rv As String = Nothing
        Dim msgs = RunForm(Sub(f) Fill(f, bucket, "data", {"rdbDownLoad", "rdbFileList"}, "txtDownLoadFileName", ".csv"), rv)
        Assert.Equal({"data/a.csv" & vbCrLf & "data/c.CSV" & vbCrLf, Done}, msgs)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheObject()
        Dim bucket = NewBucket("data/a.txt", "data/b.txt"), rv As String = Nothing
        Dim msgs = RunForm(Sub(f) Fill(f, bucket, "data", {"rdbDelete"}, "txtDownLoadFileName", "a.txt"), rv)
        Assert.Equal({Done}, msgs)
        Assert.Equal({"data/b.txt"}, Keys(bucket))
    End Sub

    <Fact>
    Public Sub ErrorsStopTheRun()
        Dim bucket = NewBucket(), file = NewFile("a.csv", "1"), rv As String = Nothing
        ' An empty required box: the check shows its error and nothing is sent.
        Dim msgs = RunForm(Sub(f) Fill(f, bucket, "", {"rdbUpLoad"}, "txtUpLoadFile", file), rv)
        Assert.Contains("Key", Assert.Single(msgs))
        Assert.Empty(Keys(bucket))
        ' A bucket that does not exist fails the connection check.
        msgs = RunForm(Sub(f) Fill(f, "scaws-no-such-bucket", "data", {"rdbUpLoad"}, "txtUpLoadFile", file), rv)
        Assert.Equal({"AWS接続に失敗しました。"}, msgs)
        ' A missing object fails the download and sets the return value.
        msgs = RunForm(Sub(f) Fill(f, bucket, "data", {"rdbDownLoad", "rdbFile"}, "txtDownLoadFolder", NewFolder(), "txtDownLoadFileName", "none.txt"), rv)
        Assert.Equal({"AWSダウンロードに失敗しました。"}, msgs)
        Assert.Equal("1", rv)
    End Sub

    <Fact>
    Public Sub CommandLineUploadExitsWithTheReturnValue()
        Dim bucket = NewBucket(), file = NewFile("a.csv", "1,2")
        Dim exe = GetType(Sc_Aws.ScAws).Assembly.Location
        Dim run = Function(b As String) As Integer
            Dim before = X11.Windows()
            Using p = Process.Start(New ProcessStartInfo("mono", $"""{exe}"" 1 testing testing {b} data ""{file}""") With {.UseShellExecute = False})
                ' The run starts at Load. Its message box is closed first, then the form, as a user
                ' does. A message box is a named window of the form's own X client (the top bits of a
                ' window id); the program's hidden windows have no name.
                Dim sawBox = False
                For i = 1 To 120
                    If p.WaitForExit(500) Then Exit For
                    Dim wins = X11.Windows().Where(Function(w) w.Value <> "" AndAlso Not before.ContainsKey(w.Key)).ToList()
                    Dim frm = wins.FirstOrDefault(Function(w) w.Value = "AWS設定").Key
                    If frm = IntPtr.Zero Then Continue For
                    Dim boxes = wins.Where(Function(w) w.Key <> frm AndAlso w.Key.ToInt64() >> 21 = frm.ToInt64() >> 21).ToList()
                    sawBox = sawBox OrElse boxes.Count > 0
                    For Each w In If(boxes.Count > 0 OrElse Not sawBox, boxes, wins.Where(Function(x) x.Key = frm))
                        X11.Close(w.Key)
                    Next
                Next
                If Not p.WaitForExit(0) Then p.Kill() : p.WaitForExit()
                Assert.True(sawBox)
                Return p.ExitCode
            End Using
        End Function
        Assert.Equal(0, run(bucket))
        Assert.Equal({"data/a.csv"}, Keys(bucket))
        ' A bucket that does not exist fails the run, and the exit code says so.
        Assert.Equal(1, run("scaws-no-such-bucket"))
    End Sub
End Class

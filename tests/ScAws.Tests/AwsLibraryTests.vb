Imports System.IO
Imports System.Text
Imports Sc_Aws.MyApplication
Imports Sc_Aws.Utility
Imports Xunit

''' <summary>The calls that 005 and 006 make, joined as they join them (one client kept open).</summary>
Public Class AwsLibraryTests
    Private Shared Function Connect(bucket As String) As AwsConnection
        Return New AwsConnection With {.ProProxyAuthTypeCode = "0", .ProAccessKey = "testing", .ProSecretKey = "testing",
            .ProBucketName = bucket, .ProKey = "data", .BlnS3ClientDispose = False, .BlnS3ClientChk = True}
    End Function

    <Fact>
    Public Sub ConnectionCheckReportsABadBucket()
        Assert.True(Connect(NewBucket()).BlnS3ClientChk)
        Dim bad = Connect("scaws-no-such-bucket")
        Assert.False(bad.BlnS3ClientChk)
        Assert.Equal({"送信設定エラー", "404", "NoSuchBucket"}, {bad.ErrTypeMsg, bad.ErrHttpStatusCode, bad.ErrCode})
    End Sub

    <Fact>
    Public Sub FileUpLoadSendsALargeFileInParts()
        Dim bucket = NewBucket(), big = Path.Combine(NewFolder(), "big.bin")
        File.WriteAllBytes(big, New Byte(17 * 1024 * 1024 - 1) {})
        Assert.True(New AwsUpLoadUtility(Connect(bucket)).AwsFileUpLoad(big))
        Dim meta = S3.GetObjectMetadata(bucket, "data/big.bin")
        Assert.Equal(17L * 1024 * 1024, meta.ContentLength)
        Assert.Contains("-", meta.ETag) ' a multipart upload's ETag ends in "-<parts>"
    End Sub

    <Fact>
    Public Sub DownLoadCallsFetchTheNamedObjects()
        Dim con = Connect(NewBucket("data/a.txt", "data/b.txt", "data/sub/Report.csv", "other/report.csv"))
        Dim dl As New AwsDownLoadUtility(con), dir = NewFolder()
        Assert.True(dl.AwsFileDownLoad(Path.Combine(dir, "one"), "a.txt"))
        Assert.True(dl.AwsFileListDownLoad(Path.Combine(dir, "list"), New List(Of String) From {"a.txt", "b.txt"}))
        Assert.True(dl.AwsFileStreamToFile(Path.Combine(dir, "stream"), "b.txt"))
        Assert.True(dl.AwsListObjectsV2DonLoad(Path.Combine(dir, "search"), "REPORT"))
        Dim got = Directory.GetFiles(dir, "*", SearchOption.AllDirectories).Select(Function(f) f.Substring(dir.Length + 1) & "=" & File.ReadAllText(f)).OrderBy(Function(s) s, StringComparer.Ordinal)
        Assert.Equal({"list/a.txt=data/a.txt", "list/b.txt=data/b.txt", "one/a.txt=data/a.txt", "search/sub/Report.csv=data/sub/Report.csv", "stream/b.txt=data/b.txt"}, got)
        ' A missing object is reported, not thrown; a list stops at it.
        Assert.False(dl.AwsFileStreamToFile(dir, "none.txt"))
        Assert.Equal("対象のファイルがAWS S3側に存在しませんでした。[ data/none.txt]", con.ErrMsg)
        Assert.False(dl.AwsFileListDownLoad(Path.Combine(dir, "list2"), New List(Of String) From {"none.txt", "a.txt"}))
        Assert.False(File.Exists(Path.Combine(dir, "list2", "a.txt")))
    End Sub

    <Fact>
    Public Sub ZipKeepsShiftJisNames()
        Dim dir = NewFolder(), src = Path.Combine(dir, "日本語.txt"), zip = Path.Combine(dir, "one.zip")
        File.WriteAllText(src, "あ")
        Dim z As New LibZipUtility
        z.compressZip_File(src, zip)
        Dim latin1 = Encoding.GetEncoding(28591)
        Assert.Contains(latin1.GetString(Encoding.GetEncoding("shift_jis").GetBytes("日本語.txt")), latin1.GetString(File.ReadAllBytes(zip)))
        z.extractZip(zip, Path.Combine(dir, "out"))
        Assert.Equal("あ", File.ReadAllText(Path.Combine(dir, "out", "日本語.txt")))
    End Sub
End Class

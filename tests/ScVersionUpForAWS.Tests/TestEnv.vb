Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports Amazon.S3
Imports Amazon.S3.Model
Imports Npgsql
Imports SmartCatTools.Utility

''' <summary>
''' The updater's surroundings on this machine: its own database on the local PostgreSQL (reached
''' through connect2.txt), its own bucket on the local S3 server, the settings files beside the
''' program, and the SmartCat folders under a folder of its own (the local application data folder
''' of the runs, XDG_DATA_HOME). Run starts the program with a driver (ScVersionUpHost).
''' </summary>
Friend Module TestEnv
    Friend ReadOnly Bin As String = AppDomain.CurrentDomain.BaseDirectory
    Friend ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "scverup-" & Guid.NewGuid().ToString("N").Substring(0, 8))
    Friend ReadOnly APath As String = Path.Combine(Root, "GaldenexSystem", "SmartCat4")
    Friend ReadOnly DPath As String = Path.Combine(Root, "WelteVio", "SmartCat4")
    Friend ReadOnly AppData As String = Path.Combine(Root, "WelteVio", "ScVersionUpForAWS")
    Friend ReadOnly Bucket As String = "scverup-" & Guid.NewGuid().ToString("N").Substring(0, 12)
    Friend ReadOnly HostName As String = Environment.MachineName.ToUpper()
    Private Const DbName As String = "scverup_test"
    Private ReadOnly S3 As New AmazonS3Client("testing", "testing", New AmazonS3Config())

    Private Function Env(name As String, def As String) As String
        Return If(Environment.GetEnvironmentVariable(name), def)
    End Function

    Private Function ConnStr(db As String) As String
        Return $"Host={Env("SC_PGHOST", "127.0.0.1")};Port={Env("SC_PGPORT", "5432")};Database={db};Username={Env("SC_PGUSER", "scmain")};Password={Env("SC_PGPASSWORD", "scmain")};Application Name=test;Pooling=false"
    End Function

    ''' <summary>A fresh start: database with the shipped schema (support number Sc_1234, server at 4.3.0 / 100), empty bucket, settings files, SmartCat folders.</summary>
    Sub Reset()
        Using c As New NpgsqlConnection(ConnStr(Env("SC_PGDATABASE", "scmain")))
            c.Open()
            Sql(c, $"DROP DATABASE IF EXISTS {DbName} WITH (FORCE)")
            Sql(c, $"CREATE DATABASE {DbName}")
        End Using
        Dim repo = Bin
        Do Until File.Exists(Path.Combine(repo, "Directory.Build.props"))
            repo = Path.GetDirectoryName(repo.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Db(File.ReadAllText(Path.Combine(repo, "006_SmartCatTools", "src", "Sql", "m_hanyo_m.sql")))
        Db("UPDATE m_hanyo_m SET naiyo1_char = 'Sc_1234' WHERE hanyo_code = 'SUPPORT_KANRI_BANGO'")

        If Not S3.ListBuckets().Buckets.Any(Function(b) b.BucketName = Bucket) Then S3.PutBucket(Bucket)
        For Each o In S3.ListObjectsV2(New ListObjectsV2Request With {.BucketName = Bucket}).S3Objects
            S3.DeleteObject(Bucket, o.Key)
        Next

        If Directory.Exists(Root) Then Directory.Delete(Root, True)
        Directory.CreateDirectory(APath)
        Directory.CreateDirectory(DPath)
        File.Copy(Path.Combine(Bin, "SmartCat.exe"), Path.Combine(APath, "SmartCat.exe"))
        File.WriteAllText(Path.Combine(APath, "Smartcat.Config.xml"), $"<WkEntityConfigFile><PathUserSetting>{DPath}</PathUserSetting></WkEntityConfigFile>")
        Dim pw = TripleDes.EncryptString(Env("SC_PGPASSWORD", "scmain"))
        File.WriteAllText(Path.Combine(DPath, "connect2.txt"),
            $"Server={Env("SC_PGHOST", "127.0.0.1")};Port={Env("SC_PGPORT", "5432")};Database={DbName};Encoding=UTF-8;User Id={Env("SC_PGUSER", "scmain")};Password={pw};" & vbCrLf &
            $"{Env("SC_PGUSER", "scmain")}|{pw}|{DbName}|localhost|{Env("SC_PGPORT", "5432")}" & vbCrLf)

        File.WriteAllText(Path.Combine(Bin, "AwsS3Setting.Config.xml"), $"<WkEntityAwsS3SettingFile><BucketName>{Bucket}</BucketName><KeyPrefix>scv</KeyPrefix></WkEntityAwsS3SettingFile>")
        File.WriteAllText(Path.Combine(Bin, "AwsS3Key.config.xml"), $"<WkEntityAwsS3KeyFile><AccessKey>{TripleDes.EncryptString("testing")}</AccessKey><SecretKey>{TripleDes.EncryptString("testing")}</SecretKey></WkEntityAwsS3KeyFile>")
        File.WriteAllText(ProxyFile, "<WkEntityProxySettingFile><ProxyAuthType>0</ProxyAuthType></WkEntityProxySettingFile>")
        File.WriteAllText(Path.Combine(Bin, "LogWriter.Config.xml"), $"<LogWriterSettings><LogOutputFolder>{Path.Combine(Root, "log")}</LogOutputFolder><LogOutputFormat>yyyyMMdd</LogOutputFormat><LogRetention>10</LogRetention><LogOutputLevel>1</LogOutputLevel></LogWriterSettings>")
    End Sub

    Friend ReadOnly Property ProxyFile As String
        Get
            Return Path.Combine(Path.GetDirectoryName(Bin.TrimEnd(Path.DirectorySeparatorChar)), "ProxySetting.Config.xml")
        End Get
    End Property

    Friend Function Connect() As NpgsqlConnection
        Dim c As New NpgsqlConnection(ConnStr(DbName))
        c.Open()
        Return c
    End Function

    Private Sub Sql(c As NpgsqlConnection, text As String, ParamArray values() As Object)
        Using cmd As New NpgsqlCommand(text, c)
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("p" & i, values(i))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Runs SQL on the test database; values are bound as @p0, @p1, ...</summary>
    Sub Db(text As String, ParamArray values() As Object)
        Using c = Connect()
            Sql(c, text, values)
        End Using
    End Sub

    Function DbValue(text As String, ParamArray values() As Object) As Object
        Using c = Connect(), cmd As New NpgsqlCommand(text, c)
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("p" & i, values(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>The version row of the server (key1 "1") or of this terminal (key1 "2"): "version/seq".</summary>
    Function VersionRow(key1 As String) As String
        Return CStr(DbValue("SELECT naiyo1_char || '/' || naiyo2_char FROM m_hanyo_m WHERE hanyo_code = 'VERUP_SYS_VERSION' AND key1_char = @p0", key1))
    End Function

    Private Function PatchXml(seq As Integer, version As String) As String
        Return $"<WkEntityPatch><ReleaseSeq>{seq}</ReleaseSeq><Version>{version}</Version><PatchKey>p{seq}</PatchKey><ReleaseDate>2024/05/01</ReleaseDate><Comment>release {seq}</Comment></WkEntityPatch>"
    End Function

    Sub Put(key As String, body As Byte())
        S3.PutObject(New PutObjectRequest With {.BucketName = Bucket, .Key = "scv/" & key, .InputStream = New MemoryStream(body)})
    End Sub

    Sub Delete(key As String)
        S3.DeleteObject(Bucket, "scv/" & key)
    End Sub

    ''' <summary>The latest release for Sc_1234 and the list of releases (version "4.3.n" for release n).</summary>
    Sub Publish(latest As Integer, ParamArray releases() As Integer)
        Put("up-to-date/Sc_1234.xml", Encoding.UTF8.GetBytes(PatchXml(latest, "4.3." & latest)))
        Put("list-patches/PatchList.xml", Encoding.UTF8.GetBytes("<WkEntityPatchList><_impDefine>" & String.Concat(releases.Select(Function(r) PatchXml(r, "4.3." & r))) & "</_impDefine></WkEntityPatchList>"))
    End Sub

    ''' <summary>A patch file of a release: a zip of (name, text) entries with its UpdateFileList entry (the SHA-256 as given, or the zip's own).</summary>
    Function PatchFile(seq As Integer, detail As Integer, refKubun As String, updateKubun As String, sha As String, ParamArray entries() As String) As String
        Dim zip As New MemoryStream
        Using z As New ZipArchive(zip, ZipArchiveMode.Create, True)
            For i = 0 To entries.Length - 1 Step 2
                Using w As New StreamWriter(z.CreateEntry(entries(i)).Open(), Encoding.GetEncoding("shift_jis"))
                    w.Write(entries(i + 1))
                End Using
            Next
        End Using
        Dim name = $"{detail:000}.zip"
        Put($"p{seq}/{name}", zip.ToArray())
        If sha Is Nothing Then
            Using h = System.Security.Cryptography.SHA256.Create()
                sha = BitConverter.ToString(h.ComputeHash(zip.ToArray())).Replace("-", "").ToLower()
            End Using
        End If
        Return $"<WkEntityUpdateFile><ReleaseSeq>{seq}</ReleaseSeq><Version>4.3.{seq}</Version><DetailSeq>{detail}</DetailSeq><RefKubun>{refKubun}</RefKubun><FilePath>{name}</FilePath><Sha256>{sha}</Sha256><UpdateKubun>{updateKubun}</UpdateKubun><UpdFolderPath></UpdFolderPath></WkEntityUpdateFile>"
    End Function

    Sub UpdateFileList(seq As Integer, ParamArray files() As String)
        Put($"p{seq}/UpdateFileList.XML", Encoding.UTF8.GetBytes("<WkEntityUpdateFileList><_impDefine>" & String.Concat(files) & "</_impDefine></WkEntityUpdateFileList>"))
    End Sub

    ''' <summary>
    ''' Starts the program (its Sub Main, through ScVersionUpHost) with the command line and the
    ''' driver given, and returns its exit code; output gets the driver's lines.
    ''' </summary>
    Function Run(args As String, driver As String, ByRef output As List(Of String), ParamArray env() As String) As Integer
        Dim psi As New ProcessStartInfo("mono", $"""{Path.Combine(Bin, "ScVersionUpHost.exe")}"" {args}") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = Root}
        psi.EnvironmentVariables("XDG_DATA_HOME") = Root
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        psi.EnvironmentVariables("SCVERUP_DRIVER") = If(driver, "")
        For i = 0 To env.Length - 1 Step 2
            psi.EnvironmentVariables(env(i)) = env(i + 1)
        Next
        Dim lines As New List(Of String)
        Using p = Process.Start(psi)
            AddHandler p.OutputDataReceived, Sub(s, e)
                                                 If e.Data IsNot Nothing Then SyncLock lines : lines.Add(e.Data) : End SyncLock
                                             End Sub
            p.BeginOutputReadLine()
            If Not p.WaitForExit(180000) Then
                p.Kill()
                Throw New TimeoutException("ScVersionUpForAWS did not end: " & String.Join(" / ", lines))
            End If
            p.WaitForExit()
            output = lines
            If p.ExitCode = 99 Then Throw New TimeoutException("The driver waited in vain: " & String.Join(" / ", lines))
            ' an exit code is one byte here: -1 arrives as 255
            Return If(p.ExitCode > 127, p.ExitCode - 256, p.ExitCode)
        End Using
    End Function

    ''' <summary>The program's log of today (Shift_JIS).</summary>
    Function Log() As String
        Dim f = Path.Combine(Root, "log", Date.Now.ToString("yyyyMMdd") & "-TRC.log")
        Return If(File.Exists(f), File.ReadAllText(f, Encoding.GetEncoding("shift_jis")), "")
    End Function

    ''' <summary>The value of a "name=value" line the driver wrote (the last one).</summary>
    Function Seen(output As List(Of String), name As String) As String
        Return output.Where(Function(l) l.StartsWith(name & "=")).Select(Function(l) l.Substring(name.Length + 1)).LastOrDefault()
    End Function

    Function Boxes(output As List(Of String)) As List(Of String)
        Return output.Where(Function(l) l.StartsWith("BOX=")).Select(Function(l) l.Substring(4)).ToList()
    End Function
End Module

Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Xml.Serialization
Imports Amazon.S3
Imports Amazon.S3.Model
Imports GetScInfoForAWS.Entity.WorkEntity
Imports Npgsql

''' <summary>
''' Settings files, S3 definitions, a database of the tests' own, and GetScInfoForAWS started from
''' MainModule.Main (in this process for manual mode, as "mono GetScInfoForAWS.exe a b" for auto mode).
''' </summary>
Friend Module Helper
    Friend ReadOnly ExeDir As String = Path.GetDirectoryName(GetType(GetScInfoForAWS.Bond720).Assembly.Location)
    Friend ReadOnly S3 As New AmazonS3Client("testing", "testing", New AmazonS3Config())
    Friend ReadOnly Db As String = "getinfo_test"
    Private _ready As Boolean

    <DllImport("libc")> Private Function umask(mask As Integer) As Integer
    End Function

    ''' <summary>Stand-ins on the PATH, psql's password file, and a database with the shipped schema and one table.</summary>
    Sub Init()
        If _ready Then Return
        Dim root = Path.GetFullPath(Path.Combine(ExeDir, "..", "..", "..", "..", ".."))
        Environment.SetEnvironmentVariable("PATH", Path.Combine(root, "stubs", "WindowsCommands") & ":" & Environment.GetEnvironmentVariable("PATH"))
        Environment.SetEnvironmentVariable("PGPASSFILE", Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "/postgresql/pgpass.conf")
        umask(&H3F) ' psql reads only a password file that others cannot read
        Sql(Env("SC_PGDATABASE"), "DROP DATABASE IF EXISTS " & Db)
        Sql(Env("SC_PGDATABASE"), "CREATE DATABASE " & Db)
        Sql(Db, File.ReadAllText(Path.Combine(ExeDir, "Sql", "m_hanyo_m.sql")) & ";CREATE TABLE t_info (name varchar(10)); INSERT INTO t_info VALUES ('abc')")
        _ready = True
    End Sub

    Function Env(name As String) As String
        Return Environment.GetEnvironmentVariable(name)
    End Function

    Sub Sql(database As String, text As String)
        Using con As New NpgsqlConnection($"Host={Env("SC_PGHOST")};Port={Env("SC_PGPORT")};Database={database};Username={Env("SC_PGUSER")};Password={Env("SC_PGPASSWORD")}")
            con.Open()
            Using cmd As New NpgsqlCommand(text, con)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>A new folder whose name has a space, as install and data paths often do.</summary>
    Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "getinfo " & Guid.NewGuid().ToString("N"))).FullName
    End Function

    ''' <summary>The three settings files for the bucket and data folder; each change is "Element=value".</summary>
    Sub WriteSettings(bucket As String, dpath As String, ParamArray changes() As String)
        Dim files = {
            ("AwsS3ScInfoSetting.config.xml", $"<WkEntityAwsS3ConfigFile><AccessKey>testing</AccessKey><SecretKey>testing</SecretKey><BucketName>{bucket}</BucketName><DownLoadKey>dl</DownLoadKey><UpLoadKey>ul</UpLoadKey></WkEntityAwsS3ConfigFile>"),
            (Path.Combine("..", "ProxySetting.config.xml"), "<WkEntityProxySettingFile><ProxyAuthType>0</ProxyAuthType><ProxyUser></ProxyUser><ProxyPassword></ProxyPassword></WkEntityProxySettingFile>"),
            ("GetScInfoForAWS.config.xml", $"<WkEntityScInfoConfigFile><APath>{dpath}</APath><DPath>{dpath}</DPath><DbUser>{Env("SC_PGUSER")}</DbUser><DbPass>{Env("SC_PGPASSWORD")}</DbPass><DbName>{Db}</DbName><DbHost>{Env("SC_PGHOST")}</DbHost><DbPort>{Env("SC_PGPORT")}</DbPort></WkEntityScInfoConfigFile>")}
        For Each f In files
            Dim xml = f.Item2
            For Each c In changes
                Dim kv = c.Split({"="c}, 2)
                xml = Regex.Replace(xml, $"<{kv(0)}>.*?</{kv(0)}>", $"<{kv(0)}>{kv(1)}</{kv(0)}>")
            Next
            File.WriteAllText(Path.Combine(ExeDir, f.Item1), xml)
        Next
    End Sub

    Function Def(implName As String, intervalKbn As String, Optional days As String = "0") As WkEntityGetInfoDefinitionDetai
        Return New WkEntityGetInfoDefinitionDetai With {.ImplementationFileName = implName, .TargetToBeAcquired = "0", .IntervalKbn = intervalKbn, .IntervalNumberOfDays = days}
    End Function

    ''' <summary>An implementation file; steps are (mode, target, output file) triples.</summary>
    Function Impl(name As String, ParamArray steps() As String) As WkEntityGetInfoImplementation
        Dim result As New WkEntityGetInfoImplementation With {.ファイル名称 = name, .ImplementationDetail = New List(Of WkEntityGetInfoImplementationDetai)}
        For i = 0 To steps.Length - 1 Step 3
            result.ImplementationDetail.Add(New WkEntityGetInfoImplementationDetai With {.OperationMode = steps(i), .TargetSystem = steps(i + 1), .OutputFile = steps(i + 2)})
        Next
        Return result
    End Function

    ''' <summary>A new bucket holding the definition list and the implementation files under the download key "dl".</summary>
    Function NewBucket(defs As WkEntityGetInfoDefinitionDetai(), ParamArray impls() As WkEntityGetInfoImplementation) As String
        Dim name = "getinfo-" & Guid.NewGuid().ToString("N").Substring(0, 12)
        S3.PutBucket(name)
        Put(name, "dl/GETINFO_AUTO_FILE_LIST.xml", New WkEntityGetInfoDefinition With {.ファイル名称 = "list", .InfoDefinition = defs.ToList()})
        For Each i In impls
            Put(name, "dl/" & i.ファイル名称, i)
        Next
        Return name
    End Function

    Private Sub Put(bucket As String, key As String, entity As Object)
        Dim ms As New MemoryStream()
        Call New XmlSerializer(entity.GetType()).Serialize(ms, entity)
        ms.Position = 0
        S3.PutObject(New PutObjectRequest With {.BucketName = bucket, .Key = key, .InputStream = ms})
    End Sub

    ''' <summary>The archives uploaded under "ul", each as its members' names and texts.</summary>
    Function Uploaded(bucket As String) As Dictionary(Of String, Dictionary(Of String, String))
        Return S3.ListObjectsV2(New ListObjectsV2Request With {.BucketName = bucket, .Prefix = "ul/"}).S3Objects.ToDictionary(
            Function(o) o.Key,
            Function(o)
                Using r = S3.GetObject(bucket, o.Key), ms As New MemoryStream()
                    r.ResponseStream.CopyTo(ms)
                    Return Members(ms.ToArray())
                End Using
            End Function)
    End Function

    ''' <summary>An LHA archive's members (level-0 headers, stored, as lha32 writes them) by name, as text.</summary>
    Private Function Members(data As Byte()) As Dictionary(Of String, String)
        Dim result As New Dictionary(Of String, String), sjis = Text.Encoding.GetEncoding("shift_jis"), i = 0
        Do While data(i) <> 0
            Dim size = BitConverter.ToInt32(data, i + 7)
            result(sjis.GetString(data, i + 22, data(i + 21))) = sjis.GetString(data, i + 2 + data(i), size)
            i += 2 + data(i) + size
        Loop
        Return result
    End Function

    Function Ctl(Of T As Control)(frm As Form, name As String) As T
        Return CType(frm.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' Runs MainModule.Main (manual mode: the runner's own arguments are not two). Each form that
    ''' appears is handed once to act; message boxes are answered Yes/OK and their texts returned.
    ''' </summary>
    Function RunMain(act As Action(Of Form)) As List(Of String)
        Dim texts As New List(Of String), err As Exception = Nothing
        Dim th As New Thread(
            Sub()
                Try
                    Dim seen As New HashSet(Of Form)
                    Using tm As New Windows.Forms.Timer With {.Interval = 100}
                        AddHandler tm.Tick,
                            Sub()
                                For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso seen.Add(x)).ToList()
                                    Dim fi = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                    If fi Is Nothing Then
                                        ' Posted, so that a dialog the action opens runs its loop outside this tick.
                                        Dim target = f
                                        f.BeginInvoke(Sub() act(target))
                                        Continue For
                                    End If
                                    texts.Add(CStr(fi.GetValue(f)))
                                    Dim b = f.Controls.OfType(Of Button)().FirstOrDefault(Function(x) x.Text = "Yes" OrElse x.Text = "OK")
                                    If b Is Nothing Then f.Close() Else b.PerformClick()
                                Next
                            End Sub
                        tm.Start()
                        GetType(GetScInfoForAWS.Bond720).Assembly.GetType("GetScInfoForAWS.MainModule").GetMethod("Main").Invoke(Nothing, Nothing)
                    End Using
                Catch ex As Exception
                    err = ex
                End Try
            End Sub)
        th.SetApartmentState(ApartmentState.STA)
        th.Start()
        If Not th.Join(TimeSpan.FromMinutes(2)) Then Throw New TimeoutException("GetScInfoForAWS did not end.")
        If err IsNot Nothing Then Throw New Exception("The run failed.", err)
        Return texts
    End Function

    ''' <summary>Auto mode: the program with two arguments; any window it leaves open is closed. Returns the exit code.</summary>
    Function RunAuto() As Integer
        Dim before = X11.Windows()
        Using p = Process.Start(New ProcessStartInfo("mono", $"""{Path.Combine(ExeDir, "GetScInfoForAWS.exe")}"" a b") With {.UseShellExecute = False})
            Dim deadline = Now.AddMinutes(2)
            Do Until p.WaitForExit(500) OrElse Now > deadline
                For Each w In X11.Windows().Except(before)
                    X11.Close(w)
                Next
            Loop
            If Not p.HasExited Then p.Kill() : Throw New TimeoutException("GetScInfoForAWS did not end.")
            Return p.ExitCode
        End Using
    End Function
End Module

''' <summary>The named top-level windows of the X display, and the close request a window manager sends.</summary>
Friend Module X11
    <DllImport("libX11.so.6")> Private Function XOpenDisplay(name As IntPtr) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Function XDefaultRootWindow(d As IntPtr) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Function XQueryTree(d As IntPtr, w As IntPtr, ByRef root As IntPtr, ByRef parent As IntPtr, ByRef children As IntPtr, ByRef n As Integer) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Function XFetchName(d As IntPtr, w As IntPtr, ByRef name As IntPtr) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Function XInternAtom(d As IntPtr, name As String, onlyIfExists As Boolean) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Function XSendEvent(d As IntPtr, w As IntPtr, propagate As Boolean, mask As IntPtr, ByRef ev As ClientMessage) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Function XFlush(d As IntPtr) As Integer
    End Function

    <StructLayout(LayoutKind.Sequential, Size:=192)>
    Private Structure ClientMessage
        Public Type As Integer, Serial As IntPtr, SendEvent As Integer, Display As IntPtr, Window As IntPtr, MessageType As IntPtr, Format As Integer, Data0 As IntPtr
    End Structure

    Private ReadOnly Dpy As IntPtr = XOpenDisplay(IntPtr.Zero)

    Function Windows() As List(Of IntPtr)
        Dim result As New List(Of IntPtr), root, parent, children As IntPtr, n As Integer, name As IntPtr
        XQueryTree(Dpy, XDefaultRootWindow(Dpy), root, parent, children, n)
        For i = 0 To n - 1
            Dim w = Marshal.ReadIntPtr(children, i * IntPtr.Size)
            If XFetchName(Dpy, w, name) <> 0 Then result.Add(w)
        Next
        Return result
    End Function

    Sub Close(w As IntPtr)
        Dim ev As New ClientMessage With {.Type = 33, .Window = w, .Format = 32,
            .MessageType = XInternAtom(Dpy, "WM_PROTOCOLS", False), .Data0 = XInternAtom(Dpy, "WM_DELETE_WINDOW", False)}
        XSendEvent(Dpy, w, False, IntPtr.Zero, ev)
        XFlush(Dpy)
    End Sub
End Module

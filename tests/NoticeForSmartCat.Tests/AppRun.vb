Imports System.Configuration
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' One installed copy of the program under a temporary root: app/bin (the test output with the shipped
''' NoticeForSmartCat.exe.config, noticeURL.config.xml pointed at the notice server, LogWriter.Config.xml),
''' app/ProxySetting.Config.xml, data (PathUserSetting), log; and the notice server
''' (python3 -m http.server over stubs/, 127.0.0.1, a free port).
''' </summary>
Public Class AppRun
    Implements IDisposable

    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "notice-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Bin As String = Path.Combine(Root, "app", "bin")
    Public ReadOnly DataDir As String = Path.Combine(Root, "data")
    Public ReadOnly ProxyFile As String = Path.Combine(Root, "app", "ProxySetting.Config.xml")
    Private ReadOnly _server As Process
    Public Output As String

    Public Sub New()
        Dim src As String = Path.GetDirectoryName(GetType(AppRun).Assembly.Location)
        Directory.CreateDirectory(Bin)
        Directory.CreateDirectory(Path.Combine(Root, "fakebin"))
        For Each f As String In Directory.GetFiles(src)
            File.Copy(f, Path.Combine(Bin, Path.GetFileName(f)))
        Next
        Dim stubs As String = src
        Do Until Directory.Exists(Path.Combine(stubs, "stubs", "notice"))
            stubs = Path.GetDirectoryName(stubs)
        Loop
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        _server = Process.Start(New ProcessStartInfo("python3", String.Format("-m http.server --bind 127.0.0.1 {0} --directory ""{1}""", port, Path.Combine(stubs, "stubs"))) With {
            .UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardOutput = True})
        _server.BeginErrorReadLine()
        _server.BeginOutputReadLine()
        Dim shipped As String = Path.Combine(stubs, "004_SmartCatTools", "src")
        File.WriteAllText(Path.Combine(Bin, "noticeURL.config.xml"), File.ReadAllText(Path.Combine(shipped, "noticeURL.config.xml")).Replace("127.0.0.1:8000", "127.0.0.1:" & port))
        File.Copy(Path.Combine(shipped, "ProxySetting.Config.xml"), ProxyFile)
        File.WriteAllText(Path.Combine(Bin, "LogWriter.Config.xml"), "<LogWriterSettings><LogOutputFolder>" & Path.Combine(Root, "log") &
                          "</LogOutputFolder><LogOutputFormat>yyyyMMdd</LogOutputFormat><LogRetention>10</LogRetention><LogOutputLevel>0</LogOutputLevel></LogWriterSettings>")
        ' xdg-open on PATH stands in for the browser and records the link it was given.
        Dim browser As String = Path.Combine(Root, "fakebin", "xdg-open")
        File.WriteAllText(browser, "#!/bin/sh" & vbLf & "echo ""$1"" > """ & Path.Combine(Root, "opened.txt") & """" & vbLf)
        Process.Start("chmod", "+x """ & browser & """").WaitForExit()
        Directory.CreateDirectory(DataDir)
        ' the settings as shipped (a run writes into the built exe.config), data under Root
        Dim config As Configuration = OpenConfig()
        For Each add As XElement In XDocument.Load(Path.Combine(shipped, "App.config")).Descendants("add")
            config.AppSettings.Settings(add.@key).Value = add.@value
        Next
        config.AppSettings.Settings("PathUserSetting").Value = DataDir
        config.Save()
        For i As Integer = 1 To 100
            Try
                Using c As New TcpClient("127.0.0.1", port)
                End Using
                Exit For
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    ''' <summary>An appSetting of the program's NoticeForSmartCat.exe.config.</summary>
    Public Property Setting(key As String) As String
        Get
            Return OpenConfig().AppSettings.Settings(key).Value
        End Get
        Set(value As String)
            Dim c As Configuration = OpenConfig()
            c.AppSettings.Settings(key).Value = value
            c.Save()
        End Set
    End Property

    Private Function OpenConfig() As Configuration
        Return ConfigurationManager.OpenMappedExeConfiguration(New ExeConfigurationFileMap With {.ExeConfigFilename = Path.Combine(Bin, "NoticeForSmartCat.exe.config")}, ConfigurationUserLevel.None)
    End Function

    ''' <summary>A file of the Notice folder, named as the program names it.</summary>
    Public Function NoticeFile(name As String) As String
        Return Path.Combine(DataDir & "\Notice\", name)
    End Function

    Public Function Log() As String
        Return String.Concat(Directory.GetFiles(Root, "*-TRC.log", SearchOption.AllDirectories).Select(Function(f) File.ReadAllText(f, Encoding.GetEncoding("shift_jis"))))
    End Function

    ''' <summary>Starts the program with these arguments, driven by the Scripts method named (or none); returns the exit code.</summary>
    Public Function Start(script As String, ParamArray args() As String) As Integer
        Dim psi As New ProcessStartInfo("mono", String.Join(" ", {"""" & Path.Combine(Bin, "NoticeForSmartCat.Tests.dll") & """"}.Concat(args))) With {
            .UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardOutput = True, .WorkingDirectory = Bin}
        psi.EnvironmentVariables("NOTICE_SCRIPT") = script
        psi.EnvironmentVariables("PATH") = Path.Combine(Root, "fakebin") & ":" & Environment.GetEnvironmentVariable("PATH")
        Using p As Process = Process.Start(psi)
            Dim err = p.StandardError.ReadToEndAsync()
            Dim out = p.StandardOutput.ReadToEndAsync()
            If Not p.WaitForExit(120000) Then p.Kill()
            p.WaitForExit()
            Output = out.Result & err.Result
            Assert.False(Output.Contains("DRIVER "), Output)
            Return p.ExitCode
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not _server.HasExited Then _server.Kill()
        _server.Dispose()
        Directory.Delete(Root, True)
    End Sub
End Class

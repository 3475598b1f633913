Imports System.IO
Imports System.Reflection
Imports Npgsql
Imports SmartCatTools.DataAccess
Imports SmartCatTools.MyApplication
Imports SmartCatTools.Utility

''' <summary>
''' Part 2 surroundings: a database of its own on the local PostgreSQL with the shipped schema,
''' reached through connect2.txt as the program does (MyDataBaseManager.MyOpen), and a folder of its own.
''' </summary>
Friend NotInheritable Class Part2Env
    Friend Const DbName As String = "scverup_part2"
    Friend Shared ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "scverup2-" & Guid.NewGuid().ToString("N").Substring(0, 8))

    Private Shared Function Env(name As String, def As String) As String
        Return If(Environment.GetEnvironmentVariable(name), def)
    End Function

    Private Shared Function Connect(db As String) As NpgsqlConnection
        Dim c As New NpgsqlConnection($"Host={Env("SC_PGHOST", "127.0.0.1")};Port={Env("SC_PGPORT", "5432")};Database={db};Username={Env("SC_PGUSER", "scmain")};Password={Env("SC_PGPASSWORD", "scmain")};Pooling=false")
        c.Open()
        Return c
    End Function

    ''' <summary>A fresh database with the shipped schema, and the program's shared information opened on it.</summary>
    Shared Function NewSharedInfo() As SharedInformation
        Using c = Connect(Env("SC_PGDATABASE", "scmain")), cmd As New NpgsqlCommand($"DROP DATABASE IF EXISTS {DbName} WITH (FORCE); CREATE DATABASE {DbName}", c)
            cmd.ExecuteNonQuery()
        End Using
        Dim repo = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(repo, "Directory.Build.props"))
            repo = Path.GetDirectoryName(repo.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Db(File.ReadAllText(Path.Combine(repo, "006_SmartCatTools", "src", "Sql", "m_hanyo_m.sql")))

        Dim dpath = Path.Combine(Root, "scdata")
        Directory.CreateDirectory(dpath)
        Dim pw = TripleDes.EncryptString(Env("SC_PGPASSWORD", "scmain"))
        File.WriteAllText(Path.Combine(dpath, "connect2.txt"),
            $"Server={Env("SC_PGHOST", "127.0.0.1")};Port={Env("SC_PGPORT", "5432")};Database={DbName};Encoding=UTF-8;User Id={Env("SC_PGUSER", "scmain")};Password={pw};" & vbCrLf &
            $"{Env("SC_PGUSER", "scmain")}|{pw}|{DbName}|{Env("SC_PGHOST", "127.0.0.1")}|{Env("SC_PGPORT", "5432")}" & vbCrLf)
        Dim si As New SharedInformation With {.PathUserSetting = Root, .PathScUserSetting = dpath, .PathScAplication = dpath}
        Dim myDb As New MyDataBaseManager
        myDb.MyOpen(si)
        si.MyDatabase = myDb
        Return si
    End Function

    ''' <summary>Runs SQL on the part 2 database and returns the first value; values are bound as @p0, @p1, ...</summary>
    Shared Function Db(text As String, ParamArray values() As Object) As Object
        Using c = Connect(DbName), cmd As New NpgsqlCommand(text, c)
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("p" & i, values(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>Presses a key on the form as the user does (the F-key buttons listen to the form's KeyDown).</summary>
    Shared Sub PressKey(f As Form, key As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {New KeyEventArgs(key)})
        Application.DoEvents()
    End Sub
End Class

''' <summary>
''' While alive, answers the modal windows that appear: a message box gets the answer the function
''' gives for its text (texts kept in Texts), the password window (Bond901) gets today's password.
''' </summary>
Friend Class Part2Closer
    Implements IDisposable

    Private WithEvents _timer As New Timer With {.Interval = 50}
    Private ReadOnly _answer As Func(Of String, DialogResult)
    Public ReadOnly Texts As New List(Of String)
    Private ReadOnly _done As New HashSet(Of Form)

    Public Sub New(answer As Func(Of String, DialogResult))
        _answer = answer
        _timer.Start()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs) Handles _timer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Modal OrElse Not f.Visible OrElse Not _done.Add(f) Then Continue For
            Dim fi = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
            If fi IsNot Nothing Then
                Dim text = CStr(fi.GetValue(f))
                Texts.Add(text)
                f.DialogResult = _answer(text)
            ElseIf f.Name = "Bond901" Then
                f.Controls.Find("txtPassword", True)(0).Text = Weekday(Date.Today, FirstDayOfWeek.Sunday).ToString() & StrReverse(Date.Today.ToString("yyyyMMdd"))
                CType(f.Controls.Find("btnOK", True)(0), Button).PerformClick()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Stop()
        _timer.Dispose()
    End Sub
End Class

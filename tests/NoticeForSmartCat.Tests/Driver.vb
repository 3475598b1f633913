Imports System.IO
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Child-process side of the tests. `mono NoticeForSmartCat.Tests.dll [ARG]`, run from the program folder,
''' starts NoticeForSmartCat.exe from MainModule in a domain whose entry is the exe (the program sees the
''' command line [this dll, ARG]); when NOTICE_SCRIPT names a Scripts method, that method drives the
''' window from a second thread. A failing script writes "DRIVER ..." to stderr and ends the process with 99.
''' </summary>
Public Module Driver
    Sub Main()
        Dim bin As String = AppDomain.CurrentDomain.BaseDirectory
        Dim d As AppDomain = AppDomain.CreateDomain("NoticeForSmartCat", Nothing,
            New AppDomainSetup With {.ApplicationBase = bin, .ConfigurationFile = Path.Combine(bin, "NoticeForSmartCat.exe.config")})
        d.DoCallBack(AddressOf RunApp)
    End Sub

    Private Sub RunApp()
        Dim script As String = Environment.GetEnvironmentVariable("NOTICE_SCRIPT")
        Dim t As New Thread(Sub() Drive(script)) With {.IsBackground = True}
        If Not String.IsNullOrEmpty(script) Then t.Start()
        AppDomain.CurrentDomain.ExecuteAssembly(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "NoticeForSmartCat.exe"))
        ' the program has ended: the script must end too (its waits time out)
        If t.IsAlive Then t.Join()
    End Sub

    Private Sub Drive(script As String)
        Try
            GetType(Scripts).GetMethod(script).Invoke(Nothing, New Object() {WaitForm("Bond750")})
        Catch ex As Exception
            Console.Error.WriteLine("DRIVER " & ex.ToString())
            Environment.Exit(99)
        End Try
    End Sub

    ''' <summary>Waits for a form of this class name (MessageBoxForm for a message box) to have raised Shown (after its Load).</summary>
    Public Function WaitForm(typeName As String) As Form
        Dim shown As FieldInfo = GetType(Form).GetField("shown_raised", BindingFlags.NonPublic Or BindingFlags.Instance)
        For i As Integer = 1 To 1200
            Try
                Dim f As Form = Application.OpenForms.Cast(Of Form).ToList().FirstOrDefault(Function(x) x.GetType().Name = typeName AndAlso x.Visible AndAlso CBool(shown.GetValue(x)))
                If f IsNot Nothing Then Return f
            Catch ex As InvalidOperationException
            End Try
            Thread.Sleep(50)
        Next
        Throw New TimeoutException("form " & typeName & " not shown")
    End Function

    Public Sub WaitClosed(f As Form)
        For i As Integer = 1 To 600
            If f.IsDisposed OrElse Not f.Visible Then Return
            Thread.Sleep(50)
        Next
        Throw New TimeoutException("form " & f.Name & " not closed")
    End Sub

    Public Function Ctl(Of T As Control)(f As Form, name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    Public Sub OnUI(f As Form, a As Action)
        f.Invoke(a)
    End Sub

    ''' <summary>Clicks a button; returns at once, so a dialog the click opens can be handled.</summary>
    Public Sub Press(f As Form, name As String)
        f.BeginInvoke(New Action(Sub() Ctl(Of Button)(f, name).PerformClick()))
    End Sub

    Public Sub CloseForm(f As Form)
        f.BeginInvoke(New Action(Sub() f.Close()))
        WaitClosed(f)
    End Sub

    ''' <summary>Selects the row and raises the grid's double-click or content-click on that cell.</summary>
    Public Sub GridClick(f As Form, grid As String, row As Integer, col As String, dbl As Boolean)
        f.BeginInvoke(New Action(Sub()
                                     Dim dgv As DataGridView = Ctl(Of DataGridView)(f, grid)
                                     dgv.CurrentCell = dgv.Rows(row).Cells(col)
                                     GetType(DataGridView).GetMethod(If(dbl, "OnCellDoubleClick", "OnCellContentClick"), BindingFlags.NonPublic Or BindingFlags.Instance) _
                                         .Invoke(dgv, New Object() {New DataGridViewCellEventArgs(dgv.Columns(col).Index, row)})
                                 End Sub))
    End Sub

    ''' <summary>Answers the next message box and returns its text.</summary>
    Public Function Answer(result As DialogResult) As String
        Dim mb As Form = WaitForm("MessageBoxForm")
        Dim text As String = CStr(mb.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(mb))
        mb.Invoke(New Action(Sub() mb.DialogResult = result))
        WaitClosed(mb)
        Return text
    End Function

    ''' <summary>Holds Shift down as far as Control.ModifierKeys is concerned (Mono's X11 keyboard state).</summary>
    Public Sub SetShift(down As Boolean)
        Dim drv As Object = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUI").GetField("driver", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim kb As Object = drv.GetType().GetField("Keyboard", BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.Instance).GetValue(drv)
        CType(kb.GetType().GetField("key_state_table", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(kb), Byte())(Keys.ShiftKey) = If(down, CByte(&H80), CByte(0))
    End Sub
End Module

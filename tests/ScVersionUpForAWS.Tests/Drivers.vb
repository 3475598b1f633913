Imports System.Reflection
Imports System.Threading

''' <summary>
''' Test drivers. ScVersionUpHost runs one of them on a thread of its own beside the program's Sub
''' Main; it works the windows as a user does and writes what it sees to the standard output as
''' "name=value" lines ("BOX=" + text for each message box, before answering it).
''' </summary>
Public Module Drivers

    ''' <summary>Shows the updater window, writes what it shows, and ends with 終了.</summary>
    Public Sub ShowAndExit()
        Dim f = Find("Bond740")
        Report(f)
        Press(f, "btnExit")
        AnswerBoxes()
    End Sub

    ''' <summary>Answers every message box with OK (a start that stops shows one).</summary>
    Public Sub AnswerBoxes()
        Do
            Box(DialogResult.OK)
        Loop
    End Sub

    ''' <summary>Presses 「N日後に表示する」.</summary>
    Public Sub Postpone()
        Dim f = Find("Bond740")
        Out("btnAtLatter", Ui(f, Function() Ctl(f, "btnAtLatter").Text))
        Press(f, "btnAtLatter")
        AnswerBoxes()
    End Sub

    ''' <summary>Presses バージョンアップ開始, confirms both questions, waits for the end and presses 終了.</summary>
    Public Sub Update()
        Dim f = Find("Bond740")
        Press(f, "btnExceute")
        Box(DialogResult.Yes)
        Box(DialogResult.Yes)
        Box(DialogResult.OK, 300)
        Report(f)
        Out("dgvLogs", Ui(f, Function() String.Join("|", CType(Ctl(f, "dgvLogs"), DataGridView).Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("colLog").Value))))
        Press(f, "btnExit")
        AnswerBoxes()
    End Sub

    ''' <summary>Presses 終了 and answers the version question No, then presses it again and answers Yes.</summary>
    Public Sub ExitAsks()
        Dim f = Find("Bond740")
        Press(f, "btnExit")
        Box(DialogResult.No)
        Press(f, "btnExit")
        Box(DialogResult.Yes)
        AnswerBoxes()
    End Sub

    ''' <summary>
    ''' 設定 (user): proxy with user and password; then Shift+設定 with the date password (admin):
    ''' the SmartCat folders named in SCVERUP_APATH and SCVERUP_DPATH.
    ''' </summary>
    Public Sub Settings()
        Dim f = Find("Bond740")
        Press(f, "btnSettings")
        Dim s = Find("Bond740S")
        Ui(s, Sub()
                  CType(Ctl(s, "cmbProxy"), ComboBox).SelectedValue = 3
                  Ctl(s, "txtProxyUser").Text = "puser"
                  Ctl(s, "txtProxyPassword").Text = "ppass"
              End Sub)
        Out("pnlSystemSettings", Ui(s, Function() Ctl(s, "pnlSystemSettings").Visible.ToString()))
        Press(s, "btnRegist")
        Box(DialogResult.Yes)
        Box(DialogResult.OK)

        Press(f, "btnSettings", True)
        Dim p = Find("Bond901")
        Ui(f, Sub() HoldShift(False))
        Dim today = Date.Today
        Ui(p, Sub() Ctl(p, "txtPassword").Text = Weekday(today, FirstDayOfWeek.Sunday).ToString() & StrReverse(today.ToString("yyyyMMdd")))
        Press(p, "btnOK")
        Dim a = Find("Bond740S")
        Out("pnlSystemSettings", Ui(a, Function() Ctl(a, "pnlSystemSettings").Visible.ToString()))
        Ui(a, Sub()
                  Ctl(a, "txtScApath").Text = Environment.GetEnvironmentVariable("SCVERUP_APATH")
                  Ctl(a, "txtScDpath").Text = Environment.GetEnvironmentVariable("SCVERUP_DPATH")
              End Sub)
        Press(a, "btnRegist")
        Box(DialogResult.Yes)
        Box(DialogResult.OK)
        Press(f, "btnExit")
        AnswerBoxes()
    End Sub

    Private Sub Report(f As Form)
        For Each name In {"lblCurrentServerVersion", "lblCurrentClientVersion", "lblLatestServerVersion", "lblLatestClientVersion", "lblInfo"}
            Out(name, Ui(f, Function() Ctl(f, name).Text))
        Next
        Out("btnExceute", Ui(f, Function() Ctl(f, "btnExceute").Enabled.ToString()))
        Out("dgvReleaseList", Ui(f, Function() String.Join(",", CType(Ctl(f, "dgvReleaseList"), DataGridView).Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("colReleaseSeq").Value))))
        Out("dgvDbSession", Ui(f, Function() CType(Ctl(f, "dgvDbSession"), DataGridView).Rows.Count.ToString()))
    End Sub

    Private Sub Out(name As String, value As String)
        Console.WriteLine(name & "=" & value.Replace(vbCr, "").Replace(vbLf, " "))
        Console.Out.Flush()
    End Sub

    ''' <summary>The first shown form that matches, waiting for it.</summary>
    Private Function Find(test As Func(Of Form, Boolean), what As String, Optional seconds As Integer = 60) As Form
        Dim limit = Now.AddSeconds(seconds)
        Do
            Try
                Dim f = Application.OpenForms.Cast(Of Form)().ToList().FirstOrDefault(Function(x) x.IsHandleCreated AndAlso x.Visible AndAlso test(x))
                If f IsNot Nothing Then Return f
            Catch ex As InvalidOperationException
                ' the list changed while it was read
            End Try
            If Now > limit Then
                Out("TIMEOUT", what & ": " & String.Join(", ", Application.OpenForms.Cast(Of Form)().Select(Function(x) $"{x.Name}/{x.GetType().Name}/{x.Text}/{x.Visible}")))
                Environment.Exit(99)
            End If
            Thread.Sleep(100)
        Loop
    End Function

    ''' <summary>The named form once shown (the updater window once its title carries the version).</summary>
    Private Function Find(name As String) As Form
        Return Find(Function(x) x.Name = name AndAlso (name <> "Bond740" OrElse x.Text.Contains("Version")), name)
    End Function

    ''' <summary>Waits for the next message box, writes its text and answers it.</summary>
    Private Sub Box(answer As DialogResult, Optional seconds As Integer = 60)
        Dim b = Find(Function(x) x.GetType().Name = "MessageBoxForm", "message box", seconds)
        Out("BOX", CStr(b.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(b)))
        Ui(b, Sub() b.DialogResult = answer)
        Do While Application.OpenForms.Cast(Of Form)().ToList().Contains(b)
            Thread.Sleep(50)
        Loop
    End Sub

    Private Function Ctl(f As Form, name As String) As Control
        Return f.Controls.Find(name, True)(0)
    End Function

    Private Function Ui(Of T)(c As Control, fn As Func(Of T)) As T
        Return CType(c.Invoke(fn), T)
    End Function

    Private Sub Ui(c As Control, a As Action)
        c.Invoke(a)
    End Sub

    ''' <summary>
    ''' Clicks a button (with Shift held if asked) without waiting for what the click opens, once it can
    ''' be clicked (a form is disabled while a dialog it opened is still closing) and a moment later.
    ''' </summary>
    Private Sub Press(f As Form, name As String, Optional shift As Boolean = False)
        Dim b = CType(Ctl(f, name), Button)
        ' a dialog just answered may still be unwinding its own message loop; a click handled inside
        ' it can close the window without ending Application.Run under Mono
        Thread.Sleep(300)
        Do
            Dim done As New ManualResetEventSlim(False), ok As Boolean = False
            f.BeginInvoke(New Action(Sub()
                                         ok = b.CanSelect
                                         done.Set()
                                         If ok Then
                                             If shift Then HoldShift(True)
                                             b.PerformClick()
                                         End If
                                     End Sub))
            done.Wait()
            If ok Then Return
            Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>Holds or releases Shift in the keyboard state Mono's X11 driver keeps (Control.ModifierKeys); on the UI thread.</summary>
    Private Sub HoldShift(down As Boolean)
        Dim keyboard = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("Keyboard", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim table = CType(keyboard.GetType().GetField("key_state_table", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(keyboard), Byte())
        table(Keys.ShiftKey) = If(down, CByte(&H80), CByte(0))
    End Sub

End Module

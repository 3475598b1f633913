Imports System.Windows.Forms
Imports DravaLia.Forms
Imports DravaLia.Forms.DataGridViewColumn
Imports Xunit

''' <summary>Buttons, labels, dialogs, search windows, binding and the grid on a real FormExBase (job rows 4, 5, 7-12).</summary>
Public Class Part2FormTests

    <Fact>
    Public Sub ButtonsClearFunctionKeyClickBeforeAndExit()
        Dim pnl As New PanelExBase With {.Name = "pnl", .Size = New Size(300, 60), .BorderStyleEx = PanelExBase.BorderStyleList.Line}
        Dim txt = NewText("txt")
        txt.IsControlClear = True
        pnl.Controls.Add(txt)
        Dim btnClear As New ButtonExBase With {.Name = "btnClear", .IsClearButton = True}
        Dim btnF5 As New ButtonExBase With {.Name = "btnF5", .OnClickKey = ButtonExBase.OnClickKeys.F5, .ClickWaitAction = ButtonExBase.ClickWaitActions.WaitCursor}
        Dim btnExit As New ButtonExBase With {.Name = "btnExit", .IsExitButton = True}
        Dim f As FormExBase = Nothing
        Dim clicks As Integer = 0
        Dim before As ButtonClickBeforeEventArgs = Nothing
        Dim cursorInClick As Cursor = Nothing
        AddHandler btnF5.ClickBefore, Sub(s, e) before = e
        AddHandler btnF5.Click, Sub(s, e)
                                    clicks += 1
                                    cursorInClick = f.Cursor
                                End Sub
        f = ShowForm(pnl, btnClear, btnF5, btnExit)
        Try
            f.InputAreaPanels.Add(New InputAreaPanelsSetting With {.InputPanel = pnl, .IsUserModifiedTarget = True})
            txt.Text = "入力"
            btnClear.PerformClick()
            Assert.Equal("", txt.Text)

            ' a changed input area asks before it is cleared; "No" keeps the input
            f.UserModifiedMode = FormExBase.UserModifiedModeList.NotExists
            txt.Text = "変更"
            Using closer As New ModalCloser("No")
                btnClear.PerformClick()
                Assert.Single(closer.Texts)
            End Using
            Assert.Equal("変更", txt.Text)

            GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                Invoke(f, New Object() {New KeyEventArgs(Keys.F5)})
            Assert.Equal(1, clicks)
            Assert.NotNull(before)
            Assert.Same(Cursors.WaitCursor, cursorInClick)
            Assert.Same(Cursors.Default, f.Cursor)

            btnExit.PerformClick()
            Assert.True(f.IsDisposed OrElse Not f.Visible)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub WaitWindowIsShownWhileTheClickRuns()
        Dim btnMain As New ButtonExBase With {.Name = "btnMain", .ShowWaitWindow = ButtonExBase.ShowWaitWindowList.DispForMainJobIsMain}
        Dim btnNew As New ButtonExBase With {.Name = "btnNew", .ShowWaitWindow = ButtonExBase.ShowWaitWindowList.DispForNewJobIsMain}
        Dim shown As New List(Of String)
        AddHandler btnMain.Click, Sub(s, e)
                                      btnMain.WaitWindowMessage = "集計中"
                                      shown.Add(OpenWaitWindowText())
                                  End Sub
        AddHandler btnNew.Click, Sub(s, e)
                                     btnNew.WaitWindowLoad()
                                     btnNew.WaitWindowMessage = "回収中"
                                     btnNew.WaitWindowSetPgBarMaximum(2)
                                     btnNew.WaitWindowSetPgBarMaximum()
                                     shown.Add(OpenWaitWindowText())
                                     btnNew.WaitWindowClose()
                                 End Sub
        Dim f = ShowForm(btnMain, btnNew)
        Try
            f.WaitWinSetting.Caption = "お待ちください"
            btnMain.PerformClick()
            btnNew.PerformClick()
            Assert.Equal(New String() {"お待ちください:集計中", "お待ちください:回収中"}, shown.ToArray())
            Assert.Equal("", OpenWaitWindowText())
        Finally
            f.Close()
        End Try
    End Sub

    Private Shared Function OpenWaitWindowText() As String
        Dim w = Application.OpenForms.OfType(Of WaitWindow)().FirstOrDefault(Function(x) x.Visible)
        Return If(w Is Nothing, "", w.Text & ":" & w.Message)
    End Function

    <Fact>
    Public Sub LoadLinksControlsAndPaintsLabels()
        Dim txt = NewText("txt")
        Dim lbl As New LabelExBase With {.Name = "lbl", .ShowSearchIcon = True, .Size = New Size(120, 24),
                                         .LabelStyle = LabelExBase.LabelStyleList.RoundRect, .PatternBackColorA = Color.Red}
        txt.ControlSearchMode = DravaLia.EnumType.ControlSearchModeList.CalendarSearch
        txt.LinkControl.Add(New LinkControlSetteing With {.LinkControl = lbl})
        Dim f = ShowForm(txt, lbl)
        Try
            Assert.Contains("txt", lbl.SearchLinkControls)
            txt.Enabled = False
            Assert.False(lbl.Enabled)
            txt.Enabled = True
            Assert.True(lbl.Enabled)
            Using bmp As New Bitmap(lbl.Width, lbl.Height)
                lbl.DrawToBitmap(bmp, New Rectangle(0, 0, lbl.Width, lbl.Height))
                Dim c = bmp.GetPixel(lbl.Width \ 2, 2)
                Assert.True(c.R > 200 AndAlso c.G < 120, c.ToString())
            End Using
        Finally
            f.Close()
        End Try
    End Sub

    Public Class Item
        Implements DravaLia.Intfs.IEasySearchWindowParamsReader
        Public Property Code As String
        Public Property Name As String
        Public Function ReadEasySearchWindowParams() As EasySearchWindowCallParams Implements DravaLia.Intfs.IEasySearchWindowParamsReader.ReadEasySearchWindowParams
            Return New EasySearchWindowCallParams With {.DefaultResultMember = "Code"}
        End Function
    End Class

    <Fact>
    Public Sub CalendarAndEasySearchWriteTheChoiceIntoTheBox()
        Dim txtDay = NewText("txtDay")
        txtDay.ControlSearchMode = DravaLia.EnumType.ControlSearchModeList.CalendarSearch
        Dim txtCode = NewText("txtCode")
        txtCode.ControlSearchMode = DravaLia.EnumType.ControlSearchModeList.EasySearch
        txtCode.EasySearchParams.SearchDataSource = New List(Of Item) From {
            New Item With {.Code = "01", .Name = "東京"}, New Item With {.Code = "02", .Name = "大阪"}}
        Dim f = ShowForm(txtDay, txtCode)
        Try
            txtDay.Text = "2024/03/01"
            Using New ModalCloser(Sub(w)
                                      Dim cal = w.Controls.OfType(Of MonthCalendar)().First()
                                      Dim d As New Date(2024, 3, 10)
                                      cal.SetDate(d)
                                      GetType(MonthCalendar).GetMethod("OnDateSelected", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                                          Invoke(cal, New Object() {New DateRangeEventArgs(d, d)})
                                  End Sub)
                txtDay.ControlSearchExcute()
            End Using
            Assert.Equal("2024/03/10", txtDay.Text)

            ' filter on "大", take the only row left
            Using New ModalCloser(Sub(w)
                                      w.Controls.OfType(Of TextBox)().First().Text = "大"
                                      ModalCloser.ClickButton(w, "検索")
                                      Dim dgv = w.Controls.OfType(Of DataGridView)().First()
                                      Assert.Equal(1, dgv.Rows.Count)
                                      ModalCloser.ClickButton(w, "選択")
                                  End Sub)
                txtCode.ControlSearchExcute()
            End Using
            Assert.Equal("02", txtCode.Text)
            Assert.False(txtCode.EasySearchParams.IsSearchCancel)

            Using New ModalCloser("キャンセル")
                txtCode.ControlSearchExcute()
            End Using
            Assert.Equal("02", txtCode.Text)
            Assert.True(txtCode.EasySearchParams.IsSearchCancel)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub FileAndFolderDialogsRememberTheLastPath()
        Dim dir = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "p2dlg" & Guid.NewGuid().ToString("N"))
        System.IO.Directory.CreateDirectory(dir)
        Dim txtOpen = NewText("txtOpen")
        Dim txtSave = NewText("txtSave")
        Dim txtDir = NewText("txtDir")
        Dim f = ShowForm(txtOpen, txtSave, txtDir)
        Dim ofd As New OpenFileDialogExBase With {.FilePathLinkControl = txtOpen, .FilePathSaveDir = dir,
            .FilePathSaveDirMode = OpenFileDialogExBase.FilePathSaveDirModeList.Normal}
        Dim sfd As New SaveFileDialogExBase With {.FilePathLinkControl = txtSave, .FilePathSaveDir = dir,
            .FilePathSaveDirMode = OpenFileDialogExBase.FilePathSaveDirModeList.Normal}
        Dim fbd As New FolderBrowserDialogExBase With {.FolderPathLinkControl = txtDir, .FolderPathSaveDir = dir,
            .FolderPathSaveDirMode = FolderBrowserDialogExBase.FolderPathSaveDirModeList.File}
        Try
            Dim existing = System.IO.Path.Combine(dir, "in.csv")
            System.IO.File.WriteAllText(existing, "x")
            Dim target = System.IO.Path.Combine(dir, "out.csv")
            Using New ModalCloser(Sub(w) ModalCloser.AcceptFile(w, existing))
                Assert.Equal(DialogResult.OK, ofd.ShowDialog(True, f))
            End Using
            Using New ModalCloser(Sub(w) ModalCloser.AcceptFile(w, target))
                Assert.Equal(DialogResult.OK, sfd.ShowDialog(True, f))
            End Using
            txtDir.Text = dir
            Using New ModalCloser("OK")
                Assert.Equal(DialogResult.OK, fbd.ShowDialog(True, f))
            End Using
            Assert.Equal(target, txtSave.Text)

            txtOpen.Text = "" : txtSave.Text = "" : txtDir.Text = ""
            ofd.ReadFileSetting()
            sfd.ReadFileSetting()
            fbd.ReadFileSetting()
            Assert.Equal(existing, txtOpen.Text)
            Assert.Equal(target, txtSave.Text)
            Assert.Equal(dir, txtDir.Text)
        Finally
            f.Close()
            For Each p In System.IO.Directory.GetFiles(System.IO.Path.GetTempPath(), "p2dlg*")
                System.IO.File.Delete(p)
            Next
            System.IO.Directory.Delete(dir, True)
        End Try
    End Sub

    Public Class Person
        Public Property Name As String
        Public Property Member As Boolean
        Public Property Kind As String
    End Class

    <Fact>
    Public Sub BindingSourceReadsAndWritesEntityProperties()
        Dim pnl As New Panel With {.Name = "pnlBind", .Size = New Size(300, 120)}
        Dim txt = NewText("txtName")
        Dim chk As New CheckBoxExBase With {.Name = "chk", .Top = 25}
        Dim rdoA As New RadioButtonExBase With {.Name = "rdoA", .Top = 50, .BindMode = RadioButtonExBase.BindModeList.GroupKeyBind, .BindKey = "A"}
        Dim rdoB As New RadioButtonExBase With {.Name = "rdoB", .Top = 75, .BindMode = RadioButtonExBase.BindModeList.GroupKeyBind, .BindKey = "B"}
        pnl.Controls.AddRange(New Control() {txt, chk, rdoA, rdoB})
        Dim f = ShowForm(pnl)
        Try
            Dim p As New Person With {.Name = "佐藤", .Member = True, .Kind = "B"}
            Dim bs As New BindingSourceExBase With {.DataSource = p}
            bs.AddDataBindControl(txt, "Name")
            bs.AddDataBindControl(chk, "Member")
            bs.AddDataBindControl(rdoA, "Kind")
            bs.AddDataBindControl(rdoB, "Kind")
            bs.ReadValue(pnl)
            Assert.Equal("佐藤", txt.Text)
            Assert.True(chk.Checked)
            Assert.True(rdoB.Checked)
            txt.Text = "鈴木"
            chk.Checked = False
            rdoA.Checked = True
            bs.WriteValue(pnl)
            Assert.Equal("鈴木", p.Name)
            Assert.False(p.Member)
            Assert.Equal("A", p.Kind)
        Finally
            f.Close()
        End Try
    End Sub

    Private Class KeyGrid
        Inherits DataGridViewExBase
        Public Function Press(k As Keys) As Boolean
            Return ProcessDialogKey(k)
        End Function
        Public Function PressGridKey(k As Keys) As Boolean
            Return ProcessDataGridViewKey(New KeyEventArgs(k))
        End Function
        Public Sub ClickRowHeader(row As Integer)
            Dim r = GetRowDisplayRectangle(row, False)
            Dim e As New MouseEventArgs(MouseButtons.Left, 1, RowHeadersWidth \ 2, r.Y + r.Height \ 2, 0)
            OnMouseDown(e)
            OnMouseUp(e)
            OnMouseClick(e)
        End Sub
    End Class

    Private Shared Function NewKeyGrid() As KeyGrid
        Dim grid As New KeyGrid With {.Name = "grid", .Size = New Size(400, 200), .CellMove = DataGridViewExBase.CellMoveModeType.EnterRight}
        grid.Columns.Add(New DataGridViewTextBoxColumnExBase With {.Name = "colCode", .HeaderText = "コード"})
        grid.Columns.Add(New DataGridViewTextBoxColumnExBase With {.Name = "colName", .HeaderText = "名称"})
        Return grid
    End Function

    Private Shared Function RowsText(grid As DataGridView) As String
        Return String.Join(" / ", grid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) $"{r.Cells(0).Value};{r.Cells(1).Value}"))
    End Function

    <Fact>
    Public Sub GridRowsTypedIntoTheNewRowKeepTheirText()
        Dim grid = NewKeyGrid()
        Dim f = ShowForm(grid)
        Try
            grid.Focus()
            grid.CurrentCell = grid(0, grid.NewRowIndex)
            ' each text is typed into the current cell; Tab must then lead to (column, row)
            For Each t In {("12", 1, 0), ("Apple", 0, 1), ("7", 1, 1), ("Cherry", 0, 2)}
                If Not grid.IsCurrentCellInEditMode Then grid.BeginEdit(True)
                grid.EditingControl.Text = t.Item1
                Assert.True(grid.Press(Keys.Tab))
                Assert.Equal(New Point(t.Item2, t.Item3), grid.CurrentCellAddress)
            Next
            Assert.Equal("12;Apple / 7;Cherry", RowsText(grid))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub GridDeleteKeyAsksBeforeRemovingTheSelectedRows()
        Dim grid = NewKeyGrid()
        grid.Rows.Add("1", "A")
        grid.Rows.Add("2", "B")
        Dim f = ShowForm(grid)
        Try
            Dim asked As New List(Of Object)
            AddHandler grid.UserPreDeletingRow, Sub(s, e) asked.Add(e.Row.Cells(1).Value)
            grid.Focus()
            grid.ClickRowHeader(1)
            Using closer As New ModalCloser("No")
                Assert.True(grid.PressGridKey(Keys.Delete))
                Assert.Equal("指定された行を削除してもよろしいですか？", Assert.Single(closer.Texts))
            End Using
            Assert.Equal("B", Assert.Single(asked))
            Assert.Equal("1;A / 2;B", RowsText(grid))
            Using New ModalCloser("Yes")
                Assert.True(grid.PressGridKey(Keys.Delete))
            End Using
            Assert.Equal("1;A", RowsText(grid))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub GridChecksRowsDuplicatesMovesDeletesAndExports()
        Dim grid As New KeyGrid With {.Name = "grid", .Size = New Size(400, 200), .IsMustLineInput = True, .IsDupeInput = "colCode",
                                      .CellMove = DataGridViewExBase.CellMoveModeType.EnterRight, .IsRowDeleteMsg = True, .IsBeginEditOnEnter = False, .IsDoCheckCellEndEdit = False}
        grid.Columns.Add(New DataGridViewTextBoxColumnExBase With {.Name = "colCode", .HeaderText = "コード", .IsMustInput = True,
                         .ErrorCheckType = DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.Number})
        grid.Columns.Add(New DataGridViewTextBoxColumnExBase With {.Name = "colName", .HeaderText = "名称"})
        Dim f = ShowForm(grid)
        Dim csv = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "p2grid" & Guid.NewGuid().ToString("N") & ".csv")
        Dim root = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "p2gridcv" & Guid.NewGuid().ToString("N"))
        Try
            Assert.False(f.MyErrorCheck(f))
            Assert.Equal(f.MyErrMessage.ErrMsgMustLineInput, grid.GridErrorInfo.ToString(vbCrLf))

            grid.Rows.Add("1a", "A")
            grid.Rows.Add("", "B")
            grid.Rows.Add("12", "C")
            grid.Rows.Add("12", "D")
            Assert.False(grid.ErrorCheckAll())
            Assert.Equal(f.MyErrMessage.ErrMsgNumberOnly, grid.CellErrorInfoList(grid(0, 0)).ToString(vbCrLf))
            Assert.Equal(f.MyErrMessage.ErrMsgMustInput, grid.CellErrorInfoList(grid(0, 1)).ToString(vbCrLf))

            ' duplicates are checked once every cell passes
            grid(0, 0).Value = "1"
            grid(0, 1).Value = "2"
            Assert.False(grid.ErrorCheckAll())
            Assert.Equal("コードが重複しています。(3行目、4行目)", grid.GridErrorInfo.ToString(vbCrLf))
            grid(0, 3).Value = "13"
            Assert.True(grid.ErrorCheckAll())

            ' Enter moves right; a bad value keeps the cell
            grid.Focus()
            grid.CurrentCell = grid(0, 0)
            Assert.True(grid.Press(Keys.Enter))
            Assert.Equal(1, grid.CurrentCell.ColumnIndex)
            grid(0, 1).Value = "x"
            grid.CurrentCell = grid(0, 1)
            grid.Press(Keys.Enter)
            Assert.Equal(0, grid.CurrentCell.ColumnIndex)
            Assert.True(grid.IsErrorCell(grid(0, 1)))
            grid(0, 1).Value = "2"

            ' row deletion asks first
            grid.CurrentCell = grid(1, 1)
            Using New ModalCloser("No")
                Assert.False(grid.RowRemoveCurrent(True))
            End Using
            Assert.Equal("B", grid(1, 1).Value)
            Using New ModalCloser("Yes")
                Assert.True(grid.RowRemoveCurrent(True))
            End Using
            Assert.Equal("C", grid(1, 1).Value)
            ' with events off, "No" still keeps the row
            Using New ModalCloser("No")
                Assert.False(grid.RowRemoveAt(1, True, False))
            End Using
            Assert.Equal("C", grid(1, 1).Value)

            ' CSV export through the save dialog, then the completion message
            System.IO.Directory.CreateDirectory(root)
            f.SharedInfo = New Part2SharedInfo(root)
            Using New ModalCloser(Sub(w) If w.Controls.OfType(Of ComboBox)().Any() Then ModalCloser.AcceptFile(w, csv) Else ModalCloser.ClickButton(w, "OK"))
                Assert.True(grid.ExportDialogToCsv(False))
            End Using
            Dim lines = System.IO.File.ReadAllLines(csv, Text.Encoding.GetEncoding("shift_jis"))
            Assert.Contains("コード", lines(0))
            Assert.Contains("""13""", String.Join(vbLf, lines))
        Finally
            If f.SharedInfo IsNot Nothing AndAlso System.IO.File.Exists(f.SharedInfo.ControlValueManagementPath) Then System.IO.File.Delete(f.SharedInfo.ControlValueManagementPath)
            f.Close()
            If System.IO.File.Exists(csv) Then System.IO.File.Delete(csv)
            If System.IO.Directory.Exists(root) Then System.IO.Directory.Delete(root, True)
        End Try
    End Sub

End Class

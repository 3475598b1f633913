Imports System.Windows.Forms
Imports DravaLia.Forms
Imports Xunit

''' <summary>Text box, combo box, list/numeric/picture controls on a real FormExBase (job rows 2, 3, 6, 13).</summary>
Public Class Part2InputTests

    <Fact>
    Public Sub TextBoxRulesAreCollectedAndShownByTheForm()
        Dim txtName = NewText("txtName", "氏名")
        txtName.IsMustInput = True
        Dim txtCode = NewText("txtCode", "コード")
        txtCode.MaxLength = 4
        txtCode.MinLength = 4
        Dim txtNum = NewText("txtNum")
        txtNum.ErrorCheckType = TextBoxExBase.ErrorCheckTypeList.Number
        Dim txtDec = NewText("txtDec")
        txtDec.ErrorCheckType = TextBoxExBase.ErrorCheckTypeList.Numeric
        txtDec.MaxNumericSeisu = 3
        txtDec.MaxNumericSyosu = 1
        Dim txtHalf = NewText("txtHalf")
        txtHalf.ErrorCheckType = TextBoxExBase.ErrorCheckTypeList.NarrowChar
        Dim txtWide = NewText("txtWide")
        txtWide.ErrorCheckType = TextBoxExBase.ErrorCheckTypeList.WideChar
        Dim txtDate = NewText("txtDate")
        txtDate.ErrorCheckType = TextBoxExBase.ErrorCheckTypeList.DateYYYYMMDD
        Dim txtFile = NewText("txtFile")
        txtFile.ErrorCheckType = TextBoxExBase.ErrorCheckTypeList.FilePath
        Dim f = ShowForm(txtName, txtCode, txtNum, txtDec, txtHalf, txtWide, txtDate, txtFile)
        Try
            txtCode.Text = "あ"
            txtNum.Text = "12a"
            txtDec.Text = "1234.5"
            txtHalf.Text = "ａ"
            txtWide.Text = "a"
            txtDate.Text = "2023/02/30"
            txtFile.Text = "/no/such/file.txt"
            Assert.False(f.MyErrorCheck(f))
            Assert.True(f.IsMyError())
            Assert.Equal(f.MyErrMessage.ErrMsgMustInput, txtName.ErrorInfo.ToString(vbCrLf))
            Assert.Equal("4 Byteで入力してください。", txtCode.ErrorInfo.ToString(vbCrLf))
            Assert.Equal(f.MyErrMessage.ErrMsgNumberOnly, txtNum.ErrorInfo.ToString(vbCrLf))
            Assert.Contains("整数部3桁、小数部1桁", txtDec.ErrorInfo.ToString(vbCrLf))
            Assert.Equal(f.MyErrMessage.ErrMsgNarrowCharOnly, txtHalf.ErrorInfo.ToString(vbCrLf))
            Assert.Equal(f.MyErrMessage.ErrMsgWideCharOnly, txtWide.ErrorInfo.ToString(vbCrLf))
            Assert.Equal(f.MyErrMessage.ErrMsgNoDateYYYYMMDD, txtDate.ErrorInfo.ToString(vbCrLf))
            Assert.Equal(f.MyErrMessage.ErrMsgFileExists, txtFile.ErrorInfo.ToString(vbCrLf))
            Assert.NotEqual("", f.MyErrProvider.GetError(txtName))

            f.ActiveControl = txtFile
            Using closer As New ModalCloser("OK")
                f.MyErrorShow()
                Assert.Contains("【氏名】" & f.MyErrMessage.ErrMsgMustInput, closer.Texts.First())
                Assert.Contains("【コード】4 Byteで入力してください。", closer.Texts.First())
            End Using
            Assert.Same(txtName, f.ActiveControl)

            Dim tmp = System.IO.Path.GetTempFileName()
            txtName.Text = "山田"
            txtCode.Text = "あい"
            txtNum.Text = "12"
            txtDec.Text = "123.4"
            txtHalf.Text = "abc"
            txtWide.Text = "ａｂｃ"
            txtDate.Text = "2024/02/29"
            txtFile.Text = tmp
            f.MyErrorClear()
            Dim boxes = {txtName, txtCode, txtNum, txtDec, txtHalf, txtWide, txtDate, txtFile}
            Assert.True(f.MyErrorCheck(f), String.Join("|", boxes.Select(Function(t) t.Name & ":" & t.ErrorInfo.ToString(vbCrLf))))
            Assert.False(f.IsMyError())
            Assert.Equal("", f.MyErrProvider.GetError(txtName))
            System.IO.File.Delete(tmp)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub MyErrorAddOnlyControlsFailingTheirSettingsAndSkipsHidden()
        Dim txtA = NewText("txtA")
        txtA.IsMustInput = True
        Dim txtB = NewText("txtB")
        txtB.IsMustInput = True
        txtB.Visible = False
        Dim f = ShowForm(txtA, txtB)
        Try
            txtA.Text = "x"
            Assert.True(f.MyErrorCheck(f))
            f.MyErrorAdd("外部エラー", txtA)
            Assert.True(f.IsMyError())
            Assert.Equal("外部エラー", f.MyErrProvider.GetError(txtA))
            f.MyErrorClear()
            Assert.False(f.IsMyError())
            Assert.Equal("", f.MyErrProvider.GetError(txtA))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DateBoxFormatsOnLeaveAndCompletesShortInput()
        Dim txtDate = NewText("txtDate")
        txtDate.IsAutoFormat = TextBoxExBase.AutoFormatList.DateYYYYMMDD
        txtDate.IsShortCutInput = True
        Dim txtNum = NewText("txtNum")
        txtNum.IsAutoFormat = TextBoxExBase.AutoFormatList.Numeric
        txtNum.MaxNumericSeisu = 7
        Dim f = ShowForm(txtDate, txtNum)
        Try
            txtNum.Text = "1234567"
            Assert.Equal("1,234,567", DirectCast(txtNum, TextBox).Text)
            Assert.Equal("1234567", txtNum.Text)
            f.ActiveControl = txtDate
            txtDate.Text = "15"
            f.ActiveControl = txtNum
            Assert.Equal(Now.ToString("yyyy/MM/") & "15", DirectCast(txtDate, TextBox).Text)
            Assert.Equal("1234567", DirectCast(txtNum, TextBox).Text)
            f.ActiveControl = txtDate
            Assert.Equal("1,234,567", DirectCast(txtNum, TextBox).Text)
            Assert.Equal(Now.ToString("yyyyMM") & "15", DirectCast(txtDate, TextBox).Text)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TypedKeysAreConvertedAndKept()
        Dim txt = NewText("txt")
        txt.ErrorCheckType = TextBoxExBase.ErrorCheckTypeList.NarrowChar
        txt.IsAutoCast = True
        Dim cmb As New ComboBoxExBase With {.Name = "cmb", .DropDownStyle = ComboBoxStyle.DropDown}
        Dim f = ShowForm(txt, cmb)
        ' a typed character arrives as WM_CHAR at the focused control
        Dim type = Sub(c As Control, keys As String)
                       f.ActiveControl = c
                       For Each ch In keys
                           Dim m = Message.Create(c.Handle, &H102, New IntPtr(AscW(ch)), IntPtr.Zero)
                           GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, New Object() {m})
                       Next
                   End Sub
        Try
            type(txt, "ガ1")
            Assert.Equal("ｶﾞ1", txt.Text)
            type(cmb, "a1")
            Assert.Equal("a1", cmb.Text)
        Finally
            f.Close()
        End Try
    End Sub

    Public Class Item
        Public Property Code As String
        Public Property Name As String
    End Class

    <Fact>
    Public Sub ComboMustSelectAndMultiColumnText()
        Dim cmb As New ComboBoxExBase With {.Name = "cmb", .DropDownStyle = ComboBoxStyle.DropDownList}
        cmb.MustInputType = ComboBoxExBase.MustInputTypeList.MustSelectIndex
        cmb.IsMultiColumn = True
        cmb.MultiColumnSetting1.DisplayMember = "Code"
        cmb.MultiColumnSetting2.DisplayMember = "Name"
        Dim f = ShowForm(cmb)
        Try
            cmb.DisplayMember = "Name"
            cmb.ValueMember = "Code"
            cmb.DataSource = New List(Of Item) From {New Item With {.Code = "01", .Name = "東京"}, New Item With {.Code = "02", .Name = "大阪"}}
            cmb.SelectedIndex = -1
            Assert.False(f.MyErrorCheck(f))
            Assert.Equal(f.MyErrMessage.ErrMsgMustSelect, cmb.ErrorInfo.ToString(vbCrLf))
            cmb.SelectedValue = "02"
            Assert.True(cmb.ErrorCheck())
            Assert.Equal("02", cmb.SelectedMultiColumnText1())
            Assert.Equal("大阪", cmb.SelectedMultiColumnText2())
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ClearRestoresClearValuesAndRaisesMyControlCleared()
        Dim txt = NewText("txt")
        txt.IsControlClear = True
        txt.ClearText = "初期"
        Dim num As New NumericUpDownExBase With {.Name = "num", .IsControlClear = True}
        Dim lst As New ListBoxExBase With {.Name = "lst", .IsControlClear = True}
        lst.Items.AddRange(New Object() {"a", "b"})
        Dim rdo As New RadioButtonExBase With {.Name = "rdo", .IsControlClear = True, .ClearValue = True}
        Dim keep = NewText("keep")
        keep.IsControlClear = False
        Dim f = ShowForm(txt, num, lst, rdo, keep)
        Try
            Dim cleared As Control = Nothing
            AddHandler f.MyControlCleared, Sub(s, e) cleared = e.TargetContainer
            txt.Text = "x"
            num.Value = 5
            lst.SelectedIndex = 1
            keep.Text = "残す"
            f.MyControlClear(f)
            Assert.Same(f, cleared)
            Assert.Equal("初期", txt.Text)
            Assert.Equal(0D, num.Value)
            Assert.Equal(0, lst.SelectedIndex)
            Assert.True(rdo.Checked)
            Assert.Equal("残す", keep.Text)
            Assert.False(txt.UserModified)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ListAndNumericChecksReportThroughTheForm()
        Dim lst As New ListBoxExBase With {.Name = "lst"}
        lst.Items.AddRange(New Object() {"a", "b"})
        Dim num As New NumericUpDownExBase With {.Name = "num"}
        Dim f = ShowForm(lst, num)
        Try
            lst.IsMustSelect = True
            num.Text = ""
            Assert.False(f.MyErrorCheck(f))
            Assert.Equal(f.MyErrMessage.ErrMsgMustSelect, lst.ErrorInfo.ToString(vbCrLf))
            Assert.Equal(f.MyErrMessage.ErrMsgMustInput, num.ErrorInfo.ToString(vbCrLf))
            lst.SelectedIndex = 0
            num.Text = "3"
            f.MyErrorClear()
            Assert.True(f.MyErrorCheck(f))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ControlValueIsRememberedPerFormAndRestoredOnClear()
        Dim root = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "p2cv" & Guid.NewGuid().ToString("N"))
        System.IO.Directory.CreateDirectory(root)
        Dim txt = NewText("txtKeep")
        txt.IsControlValueManagement = True
        Dim f = ShowForm(txt)
        Try
            f.SharedInfo = New Part2SharedInfo(root)
            txt.Text = "前回値"
            Assert.True(txt.ErrorCheck())
            txt.Text = "別"
            f.MyControlClear(f)
            Assert.Equal("前回値", txt.Text)
            Assert.True(System.IO.File.Exists(f.SharedInfo.ControlValueManagementPath))
        Finally
            If System.IO.File.Exists(f.SharedInfo.ControlValueManagementPath) Then System.IO.File.Delete(f.SharedInfo.ControlValueManagementPath)
            f.Close()
            System.IO.Directory.Delete(root, True)
        End Try
    End Sub

End Class

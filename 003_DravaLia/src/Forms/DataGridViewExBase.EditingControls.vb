' Input checking and editing-control behaviour for the grid's extended text-box and combo-box
' columns. Keystrokes are filtered by each column's check type before they reach the text box.
' TextChanged handlers trim byte-counted text that is too long and convert the whole string to
' narrow, lower or upper case, keeping the caret near where it was. For combo editors, KeyDown
' stores the key code for the KeyPress handler, which may commit the edit and run a column search,
' and an owner-draw handler lays out up to four property values per item. Cell validation goes by
' column type and checks required input, minimum length, format, range, uniqueness and the combo
' link in turn, stopping at the first failure and putting its message on the cell.
Option Strict On

Imports System.Text.RegularExpressions
Imports DravaLia.Intfs
Imports DravaLia.Utility
Imports DravaLia.Forms.DataGridViewColumn

Namespace Forms

Partial Public Class DataGridViewExBase
    Inherits DataGridView

#Region "プロパティ"

#End Region

#Region "隴幢ｽｴ邵ｺﾂ髯樊ｺｷﾎ呵惺・ｰ繝ｻ・ｨ髫画じ蛻､繝ｻ繧翫・"

#Region "髫ｪ阮吶・隰・尢縺臥ｹｧ・ｹ郢晏現・定ｱｪ蜻・ｴ代☆地"

#End Region

#End Region

#Region "郢ｧ・ｫ郢昴・繝｣隰・ｽｵ陷吩ｻ｣螟・ｹｧ・ｹ郢晢ｽｻ霎溽選闖ｫ・ｼ繝ｻ竏ｫ郢ｧ閧ｲ・鍋ｹ晢ｽ｣郢晢ｽｼ"

    ''' <summary>隴・◎・ｮ諛・・髯・ｽｿ陷・阮呵畳・ｻ陜暮亟・ｺ髮具ｽ･邵ｺ・ｯ隰・･譏鍋ｹｧ・ｹ陝・ｪ幢ｽｽ・ｶ繝ｻ繝ｻ/summary>
    Private Function ErrorCheckKeyPressForTextBox(ByVal e As KeyPressEventArgs, ByVal col As DataGridViewTextBoxColumnExBase) As Boolean

        ' Returns True when the typed character must be rejected and False to let it through. A
        ' column with no check type accepts every key.
        If col.ErrorCheckType = DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.None Then
            Return False
        End If

        Dim ch As String

        'システム系キーの場合は鬮ｫ・ｳ隲繝ｻｽｽ・ｻ
        If SharedControl.IsKeyPressSystemKey(e) Then
            ' System keys go through unchecked, so editing keys still work in every check type.
            Return False
        End If
        ch = e.KeyChar.ToString

        '髮・ｳ暦ｽｽ・ｸ邵ｺ・ｿ陷・隴・◆・ｹｧ繝ｻ
        Select Case col.ErrorCheckType
            Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.Number
                If SharedCheck.IsNumeric(ch) = False Then
                    Return True
                End If

            ' Numeric accepts a single digit, a minus sign only when the column allows negatives,
            ' and a decimal point only when at least one fraction digit is allowed. For example,
            ' with IsNumericMinus False and MaxNumericSyosu 2, "-" is rejected and "." is
            ' accepted.
            Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.Numeric
                If Regex.IsMatch(ch, "^[0-9]$") = False Then
                    If col.IsNumericMinus = False OrElse ch <> "-" Then
                        If col.MaxNumericSyosu <= 0 OrElse ch <> "." Then
                            Return True
                        End If
                    End If
                End If

            ' When auto-cast is on, the key is first converted to its narrow form and then
            ' checked. The converted form replaces the typed key only if it is still one
            ' character, because KeyChar can hold only one character.
            Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.NarrowChar
                '陬鈴ｴ謔滂ｼ可penSupportsUni()闔会ｽ｡闕ｳ・ｶ邵ｺ・ｮ陷茨ｽｾ邵ｺ貅倪・郢ｧ荵昶・郢ｧ蜻育函陷ｿ・ｷ邵ｺ・ｮ邵ｺ・ｿ邵ｺ・ｮ鬮ｫ譴ｧ蠕｡隧・ｾ滂ｽ｢郢ｧ蜑・ブ驕ｶ荳樒裴郢晢ｽｻ雋・ｽｬ髢ｧ・ｲ
                Dim newChar As String = ch
                If col.IsAutoCast = True Then newChar = StrConv(CStr(ch), VbStrConv.Narrow, 0)

                If SharedCheck.IsNarrowChar(newChar) = False Then
                    Return True
                End If

                'KeyPressイベントでは値を変更する方法を行う
                If ch <> newChar AndAlso newChar.Length = 1 Then
                    e.KeyChar = Char.Parse(newChar)
                End If

            Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.LowerNarrowChar
                Dim newChar As String = ch
                ' The key is narrowed and then lower-cased before the check, so a wide upper-case
                ' letter can still be accepted as a narrow lower-case one.
                If col.IsAutoCast = True Then newChar = StrConv(CStr(StrConv(CStr(ch), VbStrConv.Narrow, 0)), VbStrConv.Lowercase, 0)

                ' Or is not short-circuiting, so both checks always run; the key is rejected if
                ' either check fails.
                If SharedCheck.IsNarrowChar(newChar) = False _
                        Or SharedCheck.IsLowerChar(newChar) = False Then
                    Return True
                End If

                'KeyPressイベントでは値を変更する方法を行う
                If ch <> newChar AndAlso newChar.Length = 1 Then
                    e.KeyChar = Char.Parse(newChar)
                End If

            Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.UpperNarrowChar
                Dim newChar As String = ch
                If col.IsAutoCast = True Then newChar = StrConv(CStr(StrConv(CStr(ch), VbStrConv.Narrow, 0)), VbStrConv.Uppercase, 0)

                If SharedCheck.IsNarrowChar(newChar) = False _
                        Or SharedCheck.IsUpperChar(newChar) = False Then
                    Return True
                End If

                'KeyPressイベントでは値を変更する方法を行う
                If ch <> newChar AndAlso newChar.Length = 1 Then
                    e.KeyChar = Char.Parse(newChar)
                End If

            ' Every date format accepts only characters that SharedCheck.IsNumeric allows, one key
            ' at a time. The full value is checked later in MyErrorCheckForTextBox.
            Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.DateYYYYMMDD _
                    , DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.DateYYYYMM _
                    , DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.DateYYMMDD _
                    , DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.DateMMDD
                If SharedCheck.IsNumeric(ch) = False Then
                    Return True
                End If

        End Select

        ' Check types with no case here, and characters that passed their case, are accepted.
        Return False

    End Function

    ''' <summary>邵ｺ貊・ｸ雁女T髯晢ｽｷ隶呻ｽｨ邵ｺ・ｮ陷・阮呵畳・ｻ陜暮亟・ｽ貞粋陋ｻ・ｻ邵ｺ蜥ｲ繝ｻ陷繝冶・闔陦・筹邵ｺ・ｧ髮区Φ蜃ｽ邵ｺ・ｾ邵ｺ蜷ｶ竏ｩ邵ｺ蟶呻ｽ・/summary>
    Private Function MaxLengthTextChangedForTextBox(ByVal col As DataGridViewTextBoxColumnExBase, ByVal src As TextBox) As Boolean

        ' Runs only for columns whose length is counted in bytes. It returns True only when the
        ' text was cut back.
        If col.IsMaxLengthSJis = False Then
            Return False
        End If

        ' When the byte count is over MaxInputLength, the text is cut to that many bytes. The
        ' caret is kept where it was if it still lies in 0..MaxInputLength; otherwise it goes to
        ' MaxInputLength, so a caret at 6 with a limit of 4 moves to 4.
        If SharedString.GetByteCountUni(CStr(src.Text)) > col.MaxInputLength Then
            Dim pos As Integer = src.SelectionStart
            src.Text = SharedString.ByteSubStringUni(CStr(src.Text), col.MaxInputLength)
            If 0 <= pos And pos <= col.MaxInputLength Then
                src.SelectionStart = pos
            Else
                src.SelectionStart = col.MaxInputLength
            End If
            ' Assigning Text raises TextChanged again. Once the cut text fits, that second pass
            ' finds nothing to trim and returns False.
            Return True
        End If

        Return False

    End Function

    ''' <summary>氤呻ｿ秘ｫ・匳・ｪ邵ｺ蟶牙・邵ｺ・ｰ邵ｺ・ｫ邵ｲonvertTo闕ｳ・ｶ郢ｧ荵晢ｽ臥ｹ晢ｽｩ郢昴・縺醍ｹｧ・ｹ邵ｺ蜥ｲ・￠潟・邵ｺ荵敖邵ｺ・ｿ</summary>
    ''' <remarks>
    ''' TextChanged邵ｺ蜷ｶ・皮ｹ晁侭・ｭ蜍溯黙隰蜀暦ｽｸﾂ邵ｺ・ｮ陞ｴ蛹ｻ・主ｸ企runConvertTo()雎・ｽｺ邵ｺ・｣邵ｺ・ｦTextBox.Text邵ｺ・ｭ髫ｪ蟲ｨ・・
    ''' TextChanged郢晢ｽｻngボタン入力後</remarks>
    Private Sub AutoCastTextChangedForTextBox(ByVal col As DataGridViewTextBoxColumnExBase, ByVal src As TextBox)

        'CAST闕ｳ蟠趣ｽ｣ヰ・ｮ隰・ｽｺ陜暦ｽ｡
        If col.IsAutoCast = False Then
            Exit Sub
        End If

        ' Only the three narrow-char types change the text. None, Number, Numeric and the date
        ' types leave newString as it was, so nothing is written back for them.
        Dim newString As String = CStr(src.Text)

        Select Case col.ErrorCheckType
            Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.None

            Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.NarrowChar
                newString = StrConv(newString, VbStrConv.Narrow)

            Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.LowerNarrowChar
                newString = StrConv(StrConv(newString, VbStrConv.Narrow), VbStrConv.Lowercase)

            Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.UpperNarrowChar
                newString = StrConv(StrConv(newString, VbStrConv.Narrow), VbStrConv.Uppercase)

            ' Number and Numeric have empty cases here; their filtering is done per key in
            ' ErrorCheckKeyPressForTextBox.
            Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.Number
            Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.Numeric

        End Select
        '邵ｺ蜴・ｽ・綾
        If src.Text <> newString Then
            ' The caret moves by the change in length, so it stays after the same characters. If
            ' narrowing turns one wide character into two, a caret at 3 in a 3-character text
            ' moves to 4.
            Dim pos As Integer = src.SelectionStart + newString.Length - src.Text.Length
            src.Text = newString
            ' A caret outside 0..MaxInputLength is clamped to MaxInputLength, the same rule
            ' MaxLengthTextChangedForTextBox uses.
            If 0 <= pos And pos <= col.MaxInputLength Then
                src.SelectionStart = pos
            Else
                src.SelectionStart = col.MaxInputLength
            End If
        End If

    End Sub


    Private Sub EditingControlKeyDownForComboBox(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' KeyDown fires before KeyPress, so the key code kept here is ready for
        ' EditingControlKeyPressForComboBox. That handler needs it because KeyPressEventArgs
        ' carries only the character.
        _editComboKeyDownChar = e.KeyCode
    End Sub

    Private Sub EditingControlKeyPressForComboBox(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        Dim ocol As System.Windows.Forms.DataGridViewColumn
        Dim col As IControlSearch
        ' The column of the current cell decides whether a key can start a control search; only
        ' columns that implement IControlSearch take part.
        ocol = Me.Columns(Me.CurrentCellAddress.X)
        If TypeOf ocol Is IControlSearch Then
            col = CType(ocol, IControlSearch)
            If IsMustControlSearch(col, _editComboKeyDownChar) = True Then
                ' The flag is set only while EndEdit runs, and the Finally block clears it even if
                ' EndEdit throws, so later end-edit checks are not skipped for good.
                Try
                    'LostFocus邵ｺ・ｪ邵ｺ・ｩ邵ｺ・ｧ髯樔ｹ怜鴬陷台ｺ･・ｺ・ｦ闔会ｽ｣雋擾ｽｦ陷ｿ・ｷ隰・該縺鷹剿瘤W闔ｨ竏ｬ
                    _escCellEndEditCheck = True
                    Me.EndEdit()
                Finally
                    _escCellEndEditCheck = False
                End Try
                ' The search runs after the edit is committed, so it works on the committed cell
                ' value. Marking the key handled stops the combo from also processing it.
                CType(col, IControlSearch).ControlSearchExcute()
                e.Handled = True
            End If
        End If

        'enter邵ｲ隲帷樟陋ｻ・ｪ陝・ｽｼ陝・ｼ陷茨ｽｿ遶企・邵ｺ・ｪ邵ｺ荵晢ｼ・
        If IsMustEnterKeyProcess(Asc(e.KeyChar)) Then

            ' When the character calls for Enter handling, the grid is sent a Return dialog key,
            ' so the combo editor moves on the same way Enter does elsewhere.
            Me.ProcessDialogKey(Keys.Return)

        End If

    End Sub

    Private Sub EditingControlTextChangedForComboBox(ByVal sender As Object, ByVal e As EventArgs)
        Dim src As ComboBox = CType(sender, ComboBox)
        ' Only editable combos are synced. When the typed text matches an item exactly, that item
        ' becomes selected, so the value follows what was typed.
        If src.DropDownStyle <> ComboBoxStyle.DropDownList Then
            Dim index As Integer = src.FindStringExact(src.Text)
            If index <> -1 AndAlso src.SelectedIndex <> index Then
                ' Changing SelectedIndex rewrites the text and can move the caret, so the caret
                ' position is saved first and restored afterwards.
                Dim pos As Integer = src.SelectionStart
                src.SelectedIndex = index
                src.SelectionStart = pos
            End If
        End If
    End Sub

    Private Sub EditingControlDrawItemForComboBox(ByVal sender As Object, ByVal e As DrawItemEventArgs)

        ' The editor being drawn is taken to belong to the current cell's column. Single-column
        ' combos leave this handler before anything is painted.
        Dim currentColumn As DataGridViewComboBoxColumnExBase = CType(Me.Columns(Me.CurrentCellAddress.X), DataGridViewComboBoxColumnExBase)
        Dim combo As ComboBox = CType(sender, ComboBox)

        'MultiColumn邵ｺ・ｧ邵ｺ・ｪ邵ｺ・・陷・ｿ・郢ｧ蛹・串繝ｻ繧鯉ｽｩﾂKey・・2繝ｻ繝ｻ
        If currentColumn.IsMultiColumn = False Then
            Exit Sub
        End If

        Dim settingList As List(Of ComboMultiColumnSetting) = GetMultiColumnSettingList(currentColumn)

        e.DrawBackground()

        ' Index -1 means there is no item to draw, so only the background is painted.
        If e.Index <> -1 Then
            Dim dotPen As New Pen(Color.Gray)
            dotPen.DashStyle = Drawing2D.DashStyle.Dot
            Dim rect As Rectangle = e.Bounds
            'Drawe.Bounds邵ｲ蟠趣ｽ｡蛹・ｽｺ蠕個itdh邵ｺ・ｮ隴厄ｽｼ邵ｺ蟶・ｹ晏､よ㎞髯ｦ・｣陜雁・蜃ｽ郢ｧ蛹・ｹ晢ｽｼ邵ｺ蟶呻ｽ狗ｹｧ荵暦ｽｮ・｢邵ｺ・ｧ陷ｿ邇厄ｽｽ・ｿ鬯ｩ蟲ｨ・・
            Dim totalWidth As Integer = 0
            ' totalWidth adds up the DisplayWidth of all four settings.
            For ii As Integer = 0 To settingList.Count - 1
                totalWidth += settingList(ii).DisplayWidth
            Next

            Dim sbrush As New SolidBrush(e.ForeColor)

            Dim posX As Integer = rect.X

            For ii As Integer = 0 To settingList.Count - 1

                Dim st As ComboMultiColumnSetting = settingList(ii)
                ' Columns are drawn left to right until the first setting with an empty
                ' DisplayMember. Settings after that one are ignored even if they are filled in.
                If st.DisplayMember.Length = 0 Then
                    Exit For
                End If
                ' The value is read by reflection from the item's property named by DisplayMember
                ' and cast straight to String.
                Dim itemval As String = DirectCast(combo.Items(e.Index).GetType().GetProperty(st.DisplayMember).GetValue(combo.Items(e.Index), Nothing), String)

                'SB:鬯・､檎ｯ幢ｽｶ蟲ｨ・邵ｺ・ｯ陋・∞繝ｻ隴蟲ｨ・闔会ｽ｣雋樊ｩｸ繝ｻ邵ｺ・ｮ髯具ｽｳ蜍ｵ・・繝ｻ繝ｻ
                e.Graphics.DrawString(itemval, e.Font, sbrush, CSng(posX), CSng(rect.Y))

                '郢ｧ・ｪ郢晏任笳・㍾竏晢ｽｭ・｣闕ｳ蟠趣ｽ｣ヰ・ｮ隰・ｽｺ陜暦ｽ｡蜑・ｽｶ蝓滂ｽｸ邇厄ｿ・
                posX = posX + st.DisplayWidth

                ' A dotted separator is drawn 3 pixels left of the next column's start, and only
                ' when a next column will be drawn. With widths 80 and 120, the first text starts
                ' at rect.X, the line is at rect.X+77 and the second text starts at rect.X+80.
                If ii < settingList.Count - 1 AndAlso settingList(ii + 1).DisplayMember.Length > 0 Then
                    '郢ｧ・ｰ郢晢ｽｪ繝ｻ繝ｻ繝ｻｽｲ髫輔・・ｽ蝓滂ｽｸ邇厄ｿ・
                    e.Graphics.DrawLine(dotPen, posX - 3, rect.Y, posX - 3, rect.Y + rect.Height)
                End If

            Next
            ' The pen and brush are created for each drawn item and disposed once the item is
            ' painted.
            e.DrawFocusRectangle()

            sbrush.Dispose()
            dotPen.Dispose()

        End If

    End Sub

    Private Function GetMultiColumnSettingList(ByVal cmd As DataGridViewComboBoxColumnExBase) As List(Of ComboMultiColumnSetting)

        ' Always returns the four settings in order 1 to 4. The drawing loop depends on this order
        ' for its left-to-right layout and for stopping at the first empty member.
        Return New List(Of ComboMultiColumnSetting) _
            From {cmd.MultiColumnSetting1, cmd.MultiColumnSetting2, cmd.MultiColumnSetting3, cmd.MultiColumnSetting4}

    End Function

#End Region

#Region "郢ｧ・ｨ郢晏干・｢・ｺ邵ｺ・ｫ鬮ｫ遏ｩ隴俶鱒閼・ｽｿ・ｨ郢ｧ・ｹ郢晏現・定ｱｪ蜻・ｴ邵ｺ・ｮ陷・ｽｴ陷薙・・"

    ''' <summary>Grid陷茨ｽｿ遶摩陝・ｽｺ陜暦ｽ｡</summary>
    Private Function MyErrorCheckGridBegin() As Boolean
        ' When a row is required, a grid that is empty or holds only the new-row placeholder
        ' fails. The error is put on the grid, not on a cell.
        If IsMustLineInput Then
            If Me.RowCount <= 0 OrElse (Me.RowCount = 1 AndAlso Me.Rows(Me.RowCount - 1).IsNewRow) Then
                Me.SetGridErrorItem(MyForm().MyErrMessage.ErrMsgMustLineInput)
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>Grid邵ｺ貅倪・陷・ｽｴ陷企亟・ｺ・ｦ邵ｺ・ｿ</summary>
    Private Function MyErrorCheckGridEnd() As Boolean
        ' Both checks always run, even when the first one fails, so each can record its own
        ' errors. The result is False if either check fails.
        Dim ret As Boolean = True
        'Grid闔貞ｸ吝・ｰ・旒ハcTail驕会ｽｦ蜿門・繝ｻ竏ｵ邵ｺ・ｾ邵ｺ・ｾ釉亥粋邵ｲ・ｻ隰・・繝ｻ
        If MyDupeCheck() = False Then ret = False
        If MyMustCheckForCheckBox() = False Then ret = False
        Return ret
    End Function


    ''' <summary>Grid驕ｲ蛹箆・ｦ蜥ｲ縺・/summary>
    Private Function MyErrorCheckCell(ByVal col As Integer, ByVal row As Integer, ByVal editValue As Object, ByVal isUserInput As Boolean) As Boolean
        ' Column types other than the extended text box and combo box always pass.
        If TypeOf Me.Columns(col) Is DataGridViewTextBoxColumnExBase Then
            Return MyErrorCheckForTextBox(col, row, isUserInput)
        ElseIf TypeOf Me.Columns(col) Is DataGridViewComboBoxColumnExBase Then
            Return MyErrorCheckForComboBox(col, row, editValue, isUserInput)
        Else
            Return True
        End If
    End Function

    ''' <summary>Grid驕主沺・邵ｺ貅倪・陷・ｽｴ郢晏現・定ｱｪ蜻・ｴ邵ｺ・ｮ闕ｳ蟠趣ｽ｣・</summary>
    Private Function MyErrorCheckForTextBox(ByVal col As Integer, ByVal row As Integer, ByVal isUserInput As Boolean) As Boolean
        Dim txtCol As DataGridViewTextBoxColumnExBase
        txtCol = CType(Me.Columns(col), DataGridViewTextBoxColumnExBase)

        ' A Nothing cell value is treated as an empty string, so the length and type checks below
        ' never meet Nothing.
        Dim currentValue As String
        '雎・ｼ夲ｽｻ蛹・ｽｺ・ｦ陷ｻ髮懈ｱ檎ｸｺ・ｫ陷台ｹ昴Μ邵ｺ貅倪・隰・邨托ｼ茨ｽ邵ｺ・ｿ邵ｺ貅假ｽ/*邵ｺ・ｯﾂNullReferenceException邵ｲ竏ｽ隨倥・邵ｺ蜿ｰﾎ樒ｸｺ閼・ｽ狗ｸｺ蜷ｶ竏ｩ髫ｪﾂ郢ｧ蛹ｻ・顔ｹｧ蛹・・隰・尢縺臥ｹ晢ｽｪ邵ｺ蜉ｱ邏・*/
        If Me(col, row).Value Is Nothing Then
            currentValue = ""
        Else
            currentValue = Me(col, row).Value.ToString
        End If

        '隴厄ｽｴ髣主､懶ｽｮ・ｰ邵ｺ・ｮ陷ｿ蜈育函陷茨ｽｿ遶企・髯具ｽ､邵ｺ蜷ｶ竏ｪ
        If txtCol.IsMustInput = True AndAlso currentValue.Length = 0 Then
            ' A required column fails when it is empty, before any other check.
            Me.SetCellErrorItem(Me(col, row), MyForm().MyErrMessage.ErrMsgMustInput)
            Return False
        End If

        ' An empty value that is not required passes at once and skips every later check,
        ' including range, uniqueness and the combo link.
        If currentValue.Length = 0 Then
            Return True
        End If

        '闔牙漉ﾂ阮吶・陷台ｺ･・ｺ・ｦ駮醍kügina温隴厄ｽｸ
        If If(txtCol.IsMaxLengthSJis, SharedString.GetByteCountUni(currentValue), currentValue.Length) < txtCol.MinInputLength Then
            ' Length is counted in bytes for byte-limited columns and in characters otherwise.
            ' Only the minimum is checked here.
            Dim strMsg As String = ""
            Dim strSByteStr As String = ""
            If txtCol.IsMaxLengthSJis = True Then strSByteStr = " Byte"
            ' When min equals max, the single-length message is used, for example "4 Byte".
            ' Otherwise both bounds are filled into the range message.
            If txtCol.MaxInputLength = txtCol.MinInputLength Then
                strMsg = MyForm().MyErrMessage.ErrMsgLengthRangeS
                strMsg = strMsg.Replace("$param1$", txtCol.MinInputLength.ToString & strSByteStr)
            Else
                strMsg = MyForm().MyErrMessage.ErrMsgLengthRangeW
                strMsg = strMsg.Replace("$param1$", txtCol.MinInputLength.ToString & strSByteStr)
                strMsg = strMsg.Replace("$param2$", txtCol.MaxInputLength.ToString & strSByteStr)
            End If
            Me.SetCellErrorItem(Me(col, row), strMsg)
            Return False
        End If

        '陋ｻ・掩邵ｺ繝ｻあErrorCheckType邵ｺ・ｮ陷・阮呵畳・ｻ繝ｻ
        Select Case txtCol.ErrorCheckType
            Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.Number
                If SharedCheck.IsNumber(currentValue) = False Then
                    Me.SetCellErrorItem(Me(col, row), MyForm().MyErrMessage.ErrMsgNumberOnly)
                    Return False
                End If

            Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.Numeric
                ' The numeric check takes the minus permission and the integer and fraction digit
                ' limits. The message fills in both digit counts, and for the third parameter it
                ' uses the word for "allowed" or "not allowed" depending on the minus setting.
                If SharedCheck.IsNumeric(currentValue, txtCol.IsNumericMinus, txtCol.MaxNumericSeisu, txtCol.MaxNumericSyosu) = False Then
                    Dim errMessage As String = MyForm().MyErrMessage.ErrMsgNumericOnly
                    errMessage = errMessage.Replace("$param1$", txtCol.MaxNumericSeisu.ToString)
                    errMessage = errMessage.Replace("$param2$", txtCol.MaxNumericSyosu.ToString)
                    If txtCol.IsNumericMinus Then
                        errMessage = errMessage.Replace("$param3$", "入力可能")
                    Else
                        errMessage = errMessage.Replace("$param3$", "入力不可")
                    End If

                    Me.SetCellErrorItem(Me(col, row), errMessage)

                    Return False
                End If

            Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.NarrowChar
                '陬鈴ｴ謔滂ｼ可penSupportsUni()闔会ｽ｡闕ｳ・ｶ邵ｺ・ｮ陷茨ｽｾ邵ｺ貅倪・郢ｧ荵昶・郢ｧ蜻育函陷ｿ・ｷ邵ｺ・ｮ邵ｺ・ｿ邵ｺ・ｮ鬮ｫ譴ｧ蠕｡隧・ｾ滂ｽ｢郢ｧ蜑・ブ驕ｶ荳樒裴郢晢ｽｻ雋・ｽｬ髢ｧ・ｲ
                If SharedCheck.IsNarrowChar(currentValue) = False Then
                    Me.SetCellErrorItem(Me(col, row), MyForm().MyErrMessage.ErrMsgNarrowCharOnly)
                    Return False
                End If

            Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.LowerNarrowChar
                If SharedCheck.IsNarrowChar(currentValue) = False Or SharedCheck.IsLowerChar(currentValue) = False Then
                    Me.SetCellErrorItem(Me(col, row), MyForm().MyErrMessage.ErrMsgLowerNarrowCharOnly)
                    Return False
                End If

            Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.UpperNarrowChar
                If SharedCheck.IsNarrowChar(currentValue) = False Or SharedCheck.IsUpperChar(currentValue) = False Then
                    Me.SetCellErrorItem(Me(col, row), MyForm().MyErrMessage.ErrMsgUpperNarrowCharOnly)
                    Return False
                End If
            Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.DateYYYYMMDD
                ' Slashes are removed before each date check, and the value without slashes is
                ' what RangeErrorCheck and the uniqueness scan see later.
                currentValue = currentValue.Replace("/", "")
                If SharedCheck.IsLongDateUf(currentValue) = False Then
                    Me.SetCellErrorItem(Me(col, row), MyForm().MyErrMessage.ErrMsgNoDateYYYYMMDD)
                    Return False
                End If
            Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.DateYYYYMM
                currentValue = currentValue.Replace("/", "")
                If SharedCheck.IsShortDateUf(currentValue.Replace("/", "")) = False Then
                    Me.SetCellErrorItem(Me(col, row), MyForm().MyErrMessage.ErrMsgNoDateYYYYMM)
                    Return False
                End If
            Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.DateYYMMDD
                currentValue = currentValue.Replace("/", "")
                ' The YYMMDD pattern checks only that there are two year digits, a month from 01
                ' to 12 and a day from 01 to 31.
                If System.Text.RegularExpressions.Regex.IsMatch(currentValue.Replace("/", "") _
                        , "^[0-9][0-9](0[1-9]|10|11|12)(31|[123]0|[012][1-9])$") = False Then
                    Me.SetCellErrorItem(Me(col, row), MyForm().MyErrMessage.ErrMsgNoDateYYMMDD)
                    Return False
                End If
            Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.DateMMDD
                currentValue = currentValue.Replace("/", "")
                If SharedCheck.IsMonthDateUf(currentValue.Replace("/", "")) = False Then
                    Me.SetCellErrorItem(Me(col, row), MyForm().MyErrMessage.ErrMsgNoDateMMDD)
                    Return False
                End If
        End Select

        '郢晏干・｢・ｺ邵ｺ蟶呻ｽ・
        If RangeErrorCheck(txtCol, currentValue) = False Then
            ' When the range check fails, the message words follow the range type: the min bound
            ' is either inclusive ("or more") or exclusive ("above"), and the max bound is either
            ' inclusive ("or less") or exclusive ("less than").
            Dim minRangeString As String = ""
            Dim maxRangeString As String = ""
            Select Case txtCol.RangeCheckType
                Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.OverToUnder
                    minRangeString = "以上"
                    maxRangeString = "以下"
                Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.OverToDown
                    minRangeString = "以上"
                    maxRangeString = "未満"
                Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.UpToUnder
                    minRangeString = "より上"
                    maxRangeString = "以下"
                Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.UpToDown
                    minRangeString = "より上"
                    maxRangeString = "未満"
            End Select

            Dim rangeMessage As String = ""
            ' With both bounds set, the two-sided message takes four parameters. With one bound,
            ' the one-sided message takes that bound and its word.
            If txtCol.RangeMinValue.Length <> 0 AndAlso txtCol.RangeMaxValue.Length <> 0 Then
                rangeMessage = MyForm().MyErrMessage.ErrMsgRangeW
                rangeMessage = rangeMessage.Replace("$param1$", txtCol.RangeMinValue)
                rangeMessage = rangeMessage.Replace("$param2$", minRangeString)
                rangeMessage = rangeMessage.Replace("$param3$", txtCol.RangeMaxValue)
                rangeMessage = rangeMessage.Replace("$param4$", maxRangeString)

            ElseIf txtCol.RangeMinValue.Length <> 0 AndAlso txtCol.RangeMaxValue.Length = 0 Then
                rangeMessage = MyForm().MyErrMessage.ErrMsgRangeS
                rangeMessage = rangeMessage.Replace("$param1$", txtCol.RangeMinValue)
                rangeMessage = rangeMessage.Replace("$param2$", minRangeString)

            ElseIf txtCol.RangeMinValue.Length = 0 AndAlso txtCol.RangeMaxValue.Length <> 0 Then
                rangeMessage = MyForm().MyErrMessage.ErrMsgRangeS
                rangeMessage = rangeMessage.Replace("$param1$", txtCol.RangeMaxValue)
                rangeMessage = rangeMessage.Replace("$param2$", maxRangeString)

            End If
            Me.SetCellErrorItem(Me(col, row), rangeMessage)
            Return False
        End If

        ' Uniqueness is checked only for values the user entered. Other rows are compared as exact
        ' strings from ItemStr.
        If txtCol.IsUniqueInput = True Then
            '驕乗ｻゑｽｦﾂ邵ｲ・ｱ驕企摩蟲・ｹ昶・謎鄙呻ｽｷ莠･陝・ｾ郢ｧ蛛ｵ繝ｻ郢ｧ荵昶・郢ｧ蜻育函陷ｿ・ｷ陷牙現・定ｱｪ蜻・ｴ
            If isUserInput Then
                For ii As Integer = 0 To Me.Rows.Count - 1
                    Dim tgtRow As DataGridViewRow = Me.Rows(ii)
                    ' The row being checked, the new-row placeholder and hidden rows are left out
                    ' of the duplicate scan.
                    If ii <> row AndAlso tgtRow.IsNewRow = False AndAlso tgtRow.Visible Then
                        Dim ss As String = Me.ItemStr(col, ii)
                        If currentValue = ss Then '驕乗・a雎「・｡邵ｺ蠕個DB髮・ｽ邵ｺ蜉ｱ笳上・・｡邵ｺ蟶呻ｽ玖惺・｡
                            Me.SetCellErrorItem(Me(col, row), MyForm().MyErrMessage.ErrMsgColumnDupe)
                            Return False
                        End If
                    End If
                Next
            End If
        End If

        ' Last comes the link from this text cell to a combo. If it fails, the cell gets the
        ' database-mismatch message.
        If ExcuteCellLinkTextToCombo(col, row, isUserInput) = False Then '驕吶・・ｺ・ｧ闖ｫ・ｪ陷ｿ・ｷ邵ｺ・ｫ郢晢ｽｪ郢昶・邊ら・お・定ｵｷ藙・ｼ郢ｧ蜑・ブ驕ｶ閧ｲ・ｬ莠･縲・
            Me.SetCellErrorItem(Me(col, row), MyForm().MyErrMessage.ErrMsgUnMatchDatabase)
            Return False
        End If

        Return True
    End Function
#End Region

End Class

End Namespace

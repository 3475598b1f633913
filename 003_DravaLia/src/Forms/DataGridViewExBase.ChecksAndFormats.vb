' Holds the grid's private helpers for validating input, formatting cells around editing, moving
' between cells, tracking errors and reading keys. The range, combo, duplicate and must-check
' routines report a failure by returning False. The combo, duplicate and must-check routines also
' record the failure through SetCellErrorItem or SetGridErrorItem, and ClearCellErrorItem,
' ClearRowErrorItem and ClearAllErrorItem empty the same dictionaries and ErrorText values again.
' AutoFormatLeave and SetMaxLengthEndEdit put a cell into its display form or input limit, and
' AutoFormatEnter and SetMaxLengthBeginEdit undo that for editing. Error messages, the error
' provider and the search-key settings come from MyForm, so the grid must sit on a FormExBase.
Imports DravaLia.Intfs
Imports DravaLia.Errors
Imports DravaLia.Forms.DataGridViewColumn
Imports DravaLia.Utility
Imports ControlSearchMode = DravaLia.EnumType.ControlSearchModeList

Namespace Forms
Partial Public Class DataGridViewExBase
    Inherits System.Windows.Forms.DataGridView
    Implements IControlClear
    Implements IUserModified


#Region "イベント宣言"
#End Region


#Region "キーロック"
#Region "変数定義"

#End Region

#Region "プロパティ"
#End Region

#Region "内部処理"

#End Region
#End Region


#Region "変更プロパティ"
#End Region

#Region "入力チェック"
#Region "変数定義"
#End Region

#Region "プロパティ"
#End Region

#Region "内部処理"
    ''' <summary>
    ''' Returns True when src lies inside the column's range. For Numeric columns the bounds and the
    ''' value are compared as Decimal. For all other check types they are compared as strings, so
    ''' with bounds "1" to "5" the value "10" passes, because it sorts between them. An empty bound
    ''' means that side has no limit. RangeCheckType sets which ends are inclusive. If the type
    ''' matches no case, the method falls through to True.
    ''' </summary>
    Private Function RangeErrorCheck(ByVal dvc As DataGridViewTextBoxColumnExBase, ByVal src As String) As Boolean
        Dim min As Decimal
        Dim max As Decimal
        Dim Value As Decimal

        '範囲指定なしの場合、正常終了
        If dvc.RangeMinValue.Length = 0 AndAlso dvc.RangeMaxValue.Length = 0 Then
            Return True
        End If

        ' On this path src and any non-empty bound must parse as Decimal, otherwise Decimal.Parse
        ' throws.
        If dvc.ErrorCheckType = DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.Numeric Then
            If dvc.RangeMinValue.Length <> 0 Then min = Decimal.Parse(dvc.RangeMinValue)
            If dvc.RangeMaxValue.Length <> 0 Then max = Decimal.Parse(dvc.RangeMaxValue)
            Value = Decimal.Parse(src)
            ' Both bounds set. The "Over" types include min and the "Under" types include max.
            ' Example: with min 1, max 10 and OverToDown, 10 fails and 1 passes.
            If dvc.RangeMinValue.Length <> 0 And dvc.RangeMaxValue.Length <> 0 Then
                Select Case dvc.RangeCheckType
                    Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.OverToUnder
                        If min <= Value And Value <= max Then
                            Return True
                        End If
                        Return False
                    Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.OverToDown
                        If min <= Value And Value < max Then
                            Return True
                        End If
                        Return False
                    Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.UpToUnder
                        If min < Value And Value <= max Then
                            Return True
                        End If
                        Return False
                    Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.UpToDown
                        If min < Value And Value < max Then
                            Return True
                        End If
                        Return False
                End Select
            ElseIf dvc.RangeMinValue.Length <> 0 AndAlso dvc.RangeMaxValue.Length = 0 Then
                Select Case dvc.RangeCheckType
                    Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.OverToUnder, DataGridViewTextBoxColumnExBase.RangeCheckTypeList.OverToDown
                        If min <= Value Then
                            Return True
                        End If
                        Return False
                    Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.UpToUnder, DataGridViewTextBoxColumnExBase.RangeCheckTypeList.UpToDown
                        If min < Value Then
                            Return True
                        End If
                        Return False
                End Select
            ElseIf dvc.RangeMinValue.Length = 0 AndAlso dvc.RangeMaxValue.Length <> 0 Then
                Select Case dvc.RangeCheckType
                    Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.OverToUnder, DataGridViewTextBoxColumnExBase.RangeCheckTypeList.UpToUnder
                        If Value <= max Then
                            Return True
                        End If
                        Return False
                    Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.OverToDown, DataGridViewTextBoxColumnExBase.RangeCheckTypeList.UpToDown
                        If Value < max Then
                            Return True
                        End If
                        Return False
                End Select
            End If

        Else

            ' Same inclusive and exclusive rules as the numeric branch, using string ordering
            ' instead of numeric ordering.
            Dim minStr As String = dvc.RangeMinValue
            Dim maxStr As String = dvc.RangeMaxValue
            Dim valueStr As String = src

            If dvc.RangeMinValue.Length <> 0 And dvc.RangeMaxValue.Length <> 0 Then
                Select Case dvc.RangeCheckType
                    Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.OverToUnder
                        If minStr <= valueStr And valueStr <= maxStr Then
                            Return True
                        End If
                        Return False
                    Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.OverToDown
                        If minStr <= valueStr And valueStr < maxStr Then
                            Return True
                        End If
                        Return False
                    Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.UpToUnder
                        If minStr < valueStr And valueStr <= maxStr Then
                            Return True
                        End If
                        Return False
                    Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.UpToDown
                        If minStr < valueStr And valueStr < maxStr Then
                            Return True
                        End If
                        Return False
                End Select
            ElseIf dvc.RangeMinValue.Length <> 0 AndAlso dvc.RangeMaxValue.Length = 0 Then
                Select Case dvc.RangeCheckType
                    Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.OverToUnder, DataGridViewTextBoxColumnExBase.RangeCheckTypeList.OverToDown
                        If minStr <= valueStr Then
                            Return True
                        End If
                        Return False
                    Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.UpToUnder, DataGridViewTextBoxColumnExBase.RangeCheckTypeList.UpToDown
                        If minStr < valueStr Then
                            Return True
                        End If
                        Return False
                End Select
            ElseIf dvc.RangeMinValue.Length = 0 AndAlso dvc.RangeMaxValue.Length <> 0 Then
                Select Case dvc.RangeCheckType
                    Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.OverToUnder, DataGridViewTextBoxColumnExBase.RangeCheckTypeList.UpToUnder
                        If valueStr <= maxStr Then
                            Return True
                        End If
                        Return False
                    Case DataGridViewTextBoxColumnExBase.RangeCheckTypeList.OverToDown, DataGridViewTextBoxColumnExBase.RangeCheckTypeList.UpToDown
                        If valueStr < maxStr Then
                            Return True
                        End If
                        Return False
                End Select
            End If

        End If

        Return True
    End Function
    ''' <summary>
    ''' Compares the value being edited with the value the cell already holds, and applies the
    ''' must-select rule. It returns False after recording a cell error.
    ''' </summary>
    Private Function MyErrorCheckForComboBox(ByVal col As Integer, ByVal row As Integer, ByVal editValue As Object, ByVal isUserInput As Boolean) As Boolean

        Dim com As DataGridViewComboBoxColumnExBase = DirectCast(Columns(col), DataGridViewComboBoxColumnExBase)
        '値が未設定の場合、存在チェック省略
        Dim comboValue As Object = Me(col, row).Value
        '基本的には、リストに設定している項目している必要がある。

        If com.DropDownStyle <> ComboBoxStyle.DropDownList Then ' DropDownの場合、テキストボックスに値を設定する可能性があるため。
            ' The value counts as unmatched when exactly one of the two values is Nothing, or when
            ' both are set but Equals is False.
            If (comboValue Is Nothing AndAlso Not editValue Is Nothing) Or (Not comboValue Is Nothing AndAlso editValue Is Nothing) Then
                SetCellErrorItem(Me(col, row), MyForm.MyErrMessage.ErrMsgUnMatchComboList)
                Return False
            End If
            If Not comboValue Is Nothing AndAlso Not editValue Is Nothing AndAlso Not comboValue.Equals(editValue) Then
                SetCellErrorItem(Me(col, row), MyForm.MyErrMessage.ErrMsgUnMatchComboList)
                Return False
            End If
        End If

        '選択チェック
        If com.IsMustSelect = True AndAlso comboValue Is Nothing Then
            ' This check runs for every drop-down style. A cell whose Value is Nothing fails
            ' whenever IsMustSelect is on.
            SetCellErrorItem(Me(col, row), MyForm.MyErrMessage.ErrMsgMustSelect)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' IsDupeInput lists groups separated by "|", each a comma-separated list of column names. For
    ''' example, "A,B|C" checks the pair A+B and the column C separately. For each group, every
    ''' visible non-new row gets a key built from its cell strings, and a repeated key is reported.
    ''' The method keeps scanning after a hit, so every duplicate is logged before it returns False.
    ''' </summary>
    Private Function MyDupeCheck() As Boolean

        '重複チェック
        If Me.IsDupeInput.Length = 0 Then
            Return True
        End If
        Dim inputList As New List(Of List(Of String))
        Dim f1() As String = Me.IsDupeInput.Split(New Char() {CType("|", Char)})
        For i As Integer = 0 To f1.Count - 1
            Dim tmp As New List(Of String)
            Dim f2() As String = f1(i).Split(New Char() {CType(",", Char)})
            For j As Integer = 0 To f2.Count - 1
                tmp.Add(f2(j))
            Next
            inputList.Add(tmp)
        Next
        Dim isErr As Boolean = False
        For Each inputItems As List(Of String) In inputList
            ' Maps each key to the first row that produced it. Later repeats are therefore all
            ' reported against that first row.
            Dim values As New Dictionary(Of String, Integer)
            For row As Integer = 0 To Me.RowCount - 1
                If Me.Rows(row).IsNewRow = True Then Continue For
                If Not Me.Rows(row).Visible = True Then Continue For
                ' Each value is followed by a tab and "|", so different splits of the same text
                ' across the columns give different keys.
                Dim values1 As New System.Text.StringBuilder
                Dim isNull As Boolean = True
                For Each it1 As String In inputItems
                    ' isNull stays True only if every column in the group is empty for this row.
                    If Me.ItemStr(it1, row).Length > 0 Then isNull = False
                    values1.Append(Me.ItemStr(it1, row))
                    values1.Append(ControlChars.Tab).Append("|")
                Next
                '全てNULL値とする場合は重複チェックはスルーする。
                If _isDupeInputNullError Then
                    If values.ContainsKey(values1.ToString) Then
                        isErr = True
                        Dim f2 As New System.Text.StringBuilder
                        For iCnt As Integer = 0 To inputItems.Count - 1
                            f2.Append(Me.Columns(inputItems(iCnt)).HeaderText)
                            If iCnt < inputItems.Count - 1 Then
                                f2.Append("、")
                            End If
                        Next
                        Dim msgMyDupeCheck As String = MyForm.MyErrMessage.ErrMsgGridDupe
                        msgMyDupeCheck = msgMyDupeCheck.Replace("$param1$", f2.ToString)
                        ' The row numbers are 1-based. A key first seen at index 0 and repeated at
                        ' index 3 gives "1行目、4行目".
                        msgMyDupeCheck = msgMyDupeCheck.Replace("$param2$", (values(values1.ToString) + 1).ToString & "行目、" & (row + 1).ToString & "行目")
                        SetGridErrorItem(msgMyDupeCheck.ToString)
                    Else
                        values.Add(values1.ToString, row)
                    End If
                Else
                    ' Without the flag, rows whose grouped columns are all empty are neither
                    ' checked nor stored.
                    If isNull = False Then
                        If values.ContainsKey(values1.ToString) Then
                            isErr = True
                            Dim f2 As New System.Text.StringBuilder
                            For iCnt As Integer = 0 To inputItems.Count - 1
                                f2.Append(Me.Columns(inputItems(iCnt)).HeaderText)
                                If iCnt < inputItems.Count - 1 Then
                                    f2.Append("、")
                                End If
                            Next
                            Dim msgMyDupeCheck As String = MyForm.MyErrMessage.ErrMsgGridDupe
                            msgMyDupeCheck = msgMyDupeCheck.Replace("$param1$", f2.ToString)
                            msgMyDupeCheck = msgMyDupeCheck.Replace("$param2$", (values(values1.ToString) + 1).ToString & "行目、" & (row + 1).ToString & "行目")
                            SetGridErrorItem(msgMyDupeCheck.ToString)
                        Else
                            values.Add(values1.ToString, row)
                        End If
                    End If
                End If
            Next
        Next
        '重複チェック定義あり、かつ全ての値がNULLでない場合、重複チェック
        If isErr Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Each visible checkbox column with IsMustCheck needs at least one checked non-new row. Each
    ''' column that has none adds its own grid-level error, and the method returns False if any
    ''' column failed.
    ''' </summary>
    Private Function MyMustCheckForCheckBox() As Boolean
        If RowCount = 0 Then Return True
        Dim isErr As Boolean = False
        For clmIdx As Integer = 0 To Me.Columns.Count - 1
            If TypeOf Me.Columns(clmIdx) Is DataGridViewCheckBoxColumnExBase _
                    AndAlso Me.Columns(clmIdx).Visible Then
                If DirectCast(Me.Columns(clmIdx), DataGridViewCheckBoxColumnExBase).IsMustCheck = True Then
                    Dim isExistChecked As Boolean = False
                    For rowIdx As Integer = 0 To Me.Rows.Count - 1
                        If Me.Rows(rowIdx).IsNewRow Then Continue For
                        ' Reads FormattedValue rather than Value, so the result follows what the
                        ' cell shows.
                        If DirectCast(Me(clmIdx, rowIdx).FormattedValue, Boolean) = True Then
                            isExistChecked = True
                            Exit For
                        End If
                    Next

                    If isExistChecked = False Then
                        isErr = True
                        SetGridErrorItem("選択項目(チェックボックス)が１つも選択(チェック)されていません。項目を選択してください。")
                    End If
                End If

            End If
        Next
        If isErr = True Then
            Return False
        Else
            Return True
        End If

    End Function
    ''' <summary>
    ''' Runs when editing starts. It strips the formatting that AutoFormatLeave added, so the user
    ''' edits the bare value. Empty or Nothing values are left untouched.
    ''' </summary>
    Private Sub AutoFormatEnter(ByVal colText As DataGridViewTextBoxColumnExBase, ByVal col As Integer, ByVal row As Integer)
        If colText.IsAutoFormat <> DataGridViewTextBoxColumnExBase.AutoFormatList.None _
                AndAlso Not Me(col, row).Value Is Nothing _
                AndAlso Convert.ToString(Me(col, row).Value).Length <> 0 Then

            Dim dgvValue As String = Convert.ToString(Me(col, row).Value)
            Select Case colText.IsAutoFormat
                Case DataGridViewTextBoxColumnExBase.AutoFormatList.PadZero
                    ' Removes leading zeros but always keeps the last character. For example,
                    ' "000120" becomes "120", "0000" becomes "0", and one-character values are
                    ' skipped.
                    If SharedCheck.IsNumber(dgvValue) AndAlso dgvValue.Length > 1 Then
                        Me(col, row).Value = dgvValue.Substring(0, dgvValue.Length - 1).TrimStart(New Char() {"0"c}) & dgvValue.Substring(dgvValue.Length - 1)
                    End If
                Case DataGridViewTextBoxColumnExBase.AutoFormatList.DateYYYYMMDD,
                        DataGridViewTextBoxColumnExBase.AutoFormatList.DateYYYYMM,
                        DataGridViewTextBoxColumnExBase.AutoFormatList.DateYYMMDD,
                        DataGridViewTextBoxColumnExBase.AutoFormatList.DateMMDD
                    ' Date formats are edited without separators, so every "/" is removed.
                    Me(col, row).Value = dgvValue.Replace("/", "")
                Case DataGridViewTextBoxColumnExBase.AutoFormatList.PadRightSpace,
                        DataGridViewTextBoxColumnExBase.AutoFormatList.TrimStartPadRightSpace
                    ' Trims trailing spaces but keeps the first character. "AB   " becomes "AB",
                    ' and a value of only spaces is reduced to one space instead of becoming
                    ' empty.
                    If dgvValue.Length > 1 Then
                        Me(col, row).Value = dgvValue.Substring(0, 1) & dgvValue.Substring(1).TrimEnd(New Char() {" "c})
                    End If
                Case DataGridViewTextBoxColumnExBase.AutoFormatList.UserFormat
                    ' A handler of UserFormatCellBeginEdit can replace CellValue, and whatever it
                    ' leaves is written back to the cell.
                    Dim myEventArgs As New UserFormatCellBeginEditEventArgs(Me(col, row), dgvValue)
                    RaiseEvent UserFormatCellBeginEdit(Me, myEventArgs)
                    Me(col, row).Value = myEventArgs.CellValue
            End Select
        End If

    End Sub
    ''' <summary>
    ''' Runs when editing ends. It turns the typed value into its stored or display form. Empty or
    ''' Nothing values are left untouched.
    ''' </summary>
    Private Sub AutoFormatLeave(ByVal colText As DataGridViewTextBoxColumnExBase, ByVal col As Integer, ByVal row As Integer)
        If colText.IsAutoFormat <> DataGridViewTextBoxColumnExBase.AutoFormatList.None _
                AndAlso Not Me(col, row).Value Is Nothing _
                AndAlso Convert.ToString(Me(col, row).Value).Length <> 0 Then

            Dim dgvValue As String = Convert.ToString(Me(col, row).Value)
            Select Case colText.IsAutoFormat
                Case DataGridViewTextBoxColumnExBase.AutoFormatList.PadZero
                    If SharedCheck.IsNumber(dgvValue) Then
                        ' Pads numeric text on the left with zeros to MaxInputLength. With a
                        ' length of 6, "120" becomes "000120". PadLeft never shortens a longer
                        ' value.
                        Me(col, row).Value = dgvValue.PadLeft(colText.MaxInputLength, CType("0", Char))
                    End If
                Case DataGridViewTextBoxColumnExBase.AutoFormatList.DateYYYYMMDD
                    ' With shortcut input, a 2-character entry is treated as the day and gets
                    ' today's year and month in front. A 4-character entry is treated as month and
                    ' day and gets today's year in front. The result is then passed to
                    ' SharedFormat.DateYmdF, and its return value becomes the cell value.
                    If dgvValue.Length = 2 OrElse dgvValue.Length = 4 Then
                        If colText.IsShortCutInput Then
                            dgvValue = Now.ToString("yyyyMMdd").Substring(0, 8 - dgvValue.Length) & dgvValue
                        End If
                    End If

                    Me(col, row).Value = SharedFormat.DateYmdF(dgvValue)
                Case DataGridViewTextBoxColumnExBase.AutoFormatList.DateYYYYMM
                    ' With shortcut input, a 2-character entry is taken as the month and gets the
                    ' current four-digit year in front.
                    If dgvValue.Length = 2 Then
                        If colText.IsShortCutInput Then
                            dgvValue = Now.ToString("yyyy") & dgvValue
                        End If
                    End If
                    Me(col, row).Value = SharedFormat.DateYmF(dgvValue)
                Case DataGridViewTextBoxColumnExBase.AutoFormatList.DateYYMMDD
                    ' Same shortcut as YYYYMMDD, built from the six-character yyMMdd form of
                    ' today's date.
                    If dgvValue.Length = 2 OrElse dgvValue.Length = 4 Then
                        If colText.IsShortCutInput Then
                            dgvValue = Now.ToString("yyMMdd").Substring(0, 6 - dgvValue.Length) & dgvValue
                        End If
                    End If
                    Me(col, row).Value = SharedFormat.DateSYmdF(dgvValue)
                Case DataGridViewTextBoxColumnExBase.AutoFormatList.DateMMDD
                    ' With shortcut input, a 2-character entry is taken as the day and gets the
                    ' current month in front.
                    If dgvValue.Length = 2 Then
                        If colText.IsShortCutInput Then
                            dgvValue = Now.ToString("MM") & dgvValue
                        End If
                    End If
                    Me(col, row).Value = SharedFormat.DateMdF(dgvValue)
                Case DataGridViewTextBoxColumnExBase.AutoFormatList.PadRightSpace
                    If dgvValue.Length <> 0 Then
                        ' Pads on the right with spaces to MaxInputLength. AutoFormatEnter removes
                        ' this padding again.
                        Me(col, row).Value = dgvValue.PadRight(colText.MaxInputLength, CType(" ", Char))
                    End If
                Case DataGridViewTextBoxColumnExBase.AutoFormatList.TrimStartPadRightSpace
                    If dgvValue.Length <> 0 Then
                        ' Removes leading spaces before padding, so the stored text starts at its
                        ' first non-space character.
                        Me(col, row).Value = dgvValue.TrimStart(New Char() {" "c}).PadRight(colText.MaxInputLength, CType(" ", Char))
                    End If
                Case DataGridViewTextBoxColumnExBase.AutoFormatList.UserFormat
                    ' The end-edit counterpart of the user format hook. The handler's CellValue
                    ' becomes the cell value.
                    Dim myEventArgs As New UserFormatCellEndEditEventArgs(Me(col, row), dgvValue)
                    RaiseEvent UserFormatCellEndEdit(Me, myEventArgs)
                    Me.Item(col, row).Value = myEventArgs.CellValue
            End Select
        End If

    End Sub
    ''' <summary>
    ''' For Numeric columns, sets the edit length to sign + decimal point + integer digits +
    ''' fraction digits. With a sign allowed, 5 integer digits and 2 fraction digits, this gives
    ''' 1+1+5+2 = 9. If the current text is already longer, its own length is used so the existing
    ''' value still fits in the editor. Other check types keep their MaxInputLength.
    ''' </summary>
    Private Sub SetMaxLengthBeginEdit(ByVal clmText As DataGridViewTextBoxColumnExBase, ByVal col As Integer, ByVal row As Integer)
        Dim maxLength As Integer = 0
        Select Case clmText.ErrorCheckType
            Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.Numeric

                '符号がある場合+1
                If clmText.IsNumericMinus Then maxLength += 1

                '少数がある場合+1
                If clmText.MaxNumericSyosu > 0 Then maxLength += 1

                '整数部+少数
                maxLength += clmText.MaxNumericSeisu

                '少数+小数点
                maxLength += clmText.MaxNumericSyosu

                Dim strVal As String
                strVal = Me.ItemStr(col, row)
                If strVal.Length <= maxLength Then
                    clmText.MaxInputLength = maxLength
                Else
                    clmText.MaxInputLength = strVal.Length
                End If
        End Select
    End Sub
    Private Sub SetMaxLengthEndEdit(ByVal clmText As DataGridViewTextBoxColumnExBase, ByVal col As Integer, ByVal row As Integer)
        Dim maxLength As Integer = clmText.MaxInputLength
        Select Case clmText.ErrorCheckType
            Case DataGridViewTextBoxColumnExBase.ErrorCheckTypeList.Numeric
                ' Numeric columns get 32767 again, the DataGridViewTextBoxColumn default, so a
                ' formatted display value is not limited by the edit length set in
                ' SetMaxLengthBeginEdit.
                maxLength = 32767
                clmText.MaxInputLength = maxLength
        End Select
    End Sub
    ''' <summary>
    ''' 次のセルへ移動する。
    ''' </summary>
    ''' <returns>True(次のセル有), False(末尾)</returns>
    Private Function MySelectNextCell(ByVal colStart As Integer, ByVal rowStart As Integer, ByVal move As CellMoveModeType) As Boolean
        ' IndexInc steps forward and wraps to 0 after the last index.
        Return MySelectMoveCell(colStart, rowStart, move, AddressOf IndexInc)
    End Function
    Private Function MySelectBackCell(ByVal colStart As Integer, ByVal rowStart As Integer, ByVal move As CellMoveModeType) As Boolean
        ' IndexDec steps backward and wraps to the last index before 0.
        Return MySelectMoveCell(colStart, rowStart, move, AddressOf IndexDec)
    End Function
    ''' <summary>
    ''' Steps through candidate cells according to move, using counter for each index. It selects
    ''' the first cell that IsCellEdit accepts and whose column's CellTabStop is set. The loops
    ''' allow at most ColumnCount × RowCount steps, so the method ends with False if no cell
    ''' qualifies.
    ''' </summary>
    Private Function MySelectMoveCell(ByVal colStart As Integer, ByVal rowStart As Integer, ByVal move As CellMoveModeType, ByVal counter As CellCounter) As Boolean
        Dim col As Integer = colStart
        Dim row As Integer = rowStart
        Dim colMax As Integer = ColumnCount - 1
        Dim rowMax As Integer = RowCount - 1
        Dim isTabStop As Boolean = False
        For i As Integer = 1 To ColumnCount
            For j As Integer = 1 To RowCount
                Select Case move
                    Case CellMoveModeType.EnterRight
                        ' The column advances first. The row advances only when the column
                        ' wrapped, because AndAlso stops early otherwise. Example: with 3 columns,
                        ' starting at (2,0) the column wraps to 0 and the row becomes 1, so (0,1)
                        ' is tried next. Wrapping both indexes means the end of the grid was
                        ' reached.
                        If counter(col, colMax) = False AndAlso counter(row, rowMax) = False Then Return False
                    Case CellMoveModeType.EnterRightMore
                        ' Wraps past the end of the grid and keeps going. Coming back to the
                        ' starting cell means no other cell qualified.
                        If counter(col, colMax) = False Then
                            counter(row, rowMax)
                            If col = colStart And row = rowStart Then Return False
                        End If

                    Case CellMoveModeType.EnterRightNextControl
                        If counter(col, colMax) = False AndAlso counter(row, rowMax) = False Then
                            ' At the end of the grid, focus moves to the next tab-stop control on
                            ' the form, wrapping if needed, and that call's result is returned.
                            Return Me.FindForm.SelectNextControl(Me, True, True, True, True)
                        End If
                    Case CellMoveModeType.EnterBottom
                        ' The Bottom modes advance the row first, and the BottomRight modes then
                        ' move to the next column when the row wraps.
                        If counter(row, rowMax) = False Then Return False
                    Case CellMoveModeType.EnterBottomMore
                        counter(row, rowMax)
                        If col = colStart And row = rowStart Then Return False
                    Case CellMoveModeType.EnterBottomNextControl
                        If counter(row, rowMax) = False Then
                            Return Me.FindForm.SelectNextControl(Me, True, True, True, True)
                        End If
                    Case CellMoveModeType.EnterBottomRight
                        If counter(row, rowMax) = False AndAlso counter(col, colMax) = False Then Return False
                    Case CellMoveModeType.EnterBottomRightMore
                        If counter(row, rowMax) = False Then
                            counter(col, colMax)
                            If col = colStart And row = rowStart Then Return False
                        End If
                    Case CellMoveModeType.EnterBottomRightNextControl
                        If counter(row, rowMax) = False AndAlso counter(col, colMax) = False Then
                            Return Me.FindForm.SelectNextControl(Me, True, True, True, True)
                        End If
                End Select
                isTabStop = False
                ' Only columns that implement IInputGridColumn can be tab stops. Any other column
                ' is passed over.
                If TypeOf Me.Columns(col) Is IInputGridColumn Then isTabStop = DirectCast(Me.Columns(col), IInputGridColumn).CellTabStop
                If IsCellEdit(col, row) And isTabStop Then
                    Try
                        ' Setting CurrentCell can throw. Any exception here is treated as a failed
                        ' move.
                        CurrentCell = Me(col, row)
                    Catch ex As Exception
                        Return False
                    End Try
                    Return True
                End If
            Next
        Next
        Return False
    End Function
    ''' <summary>
    ''' Returns False when val passes max and resets it to 0. For example, with val 2 and max 2 it
    ''' returns False and val becomes 0, which tells the caller a wrap happened.
    ''' </summary>
    Private Function IndexInc(ByRef val As Integer, ByVal max As Integer) As Boolean
        val += 1
        If val > max Then
            val = 0
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Returns False when val goes below 0 and resets it to max. For example, with val 0 and max 4
    ''' it returns False and val becomes 4.
    ''' </summary>
    Private Function IndexDec(ByRef val As Integer, ByVal max As Integer) As Boolean
        val -= 1
        If val < 0 Then
            val = max
            Return False
        End If
        Return True
    End Function
    Private Function MyForm() As FormExBase
        ' The CType cast fails if the grid sits on a form that is not a FormExBase. If the grid is
        ' on no form, Nothing is returned.
        Return CType(Me.FindForm, FormExBase)
    End Function

    ''' <summary>
    ''' Removes the cell's recorded error and clears the error mark shown on it.
    ''' </summary>
    Private Sub ClearCellErrorItem(ByVal cell As DataGridViewCell)
        If _cellErrorInfoList.ContainsKey(cell) Then
            _cellErrorInfoList.Remove(cell)
        End If
        cell.ErrorText = ""
    End Sub
    ''' <summary>
    ''' Removes the row's recorded error and clears the error mark shown on the row.
    ''' </summary>
    Private Sub ClearRowErrorItem(ByVal row As DataGridViewRow)
        If _rowErrorInfoList.ContainsKey(row) Then
            _rowErrorInfoList.Remove(row)
        End If
        row.ErrorText = ""
    End Sub
    ''' <summary>
    ''' Replaces all error dictionaries and the grid-level error with new empty ones. It then clears
    ''' the form's error provider and the ErrorText of every non-new row and its cells.
    ''' </summary>
    Private Sub ClearAllErrorItem()
        _cellErrorInfoList = New Dictionary(Of DataGridViewCell, InputErrorInfo)
        _rowErrorInfoList = New Dictionary(Of DataGridViewRow, InputErrorInfo)
        _gridErrorInfo = New InputErrorInfo
        MyForm.MyErrProvider.SetError(Me, "")
        For rowIdx As Integer = 0 To RowCount - 1
            If Me.Rows(rowIdx).IsNewRow = False Then
                Me.Rows(rowIdx).ErrorText = ""
                For clmIdx As Integer = 0 To Me.Columns.Count - 1
                    Me(clmIdx, rowIdx).ErrorText = ""
                Next clmIdx
            End If
        Next
    End Sub

#End Region
#End Region

#Region "Grid更新対応(データソース更新時)"
    ''' <summary>
    ''' After the data source changes, it refreshes combo lists from linked text, repaints checkbox
    ''' back colors and selects the top cell, in that order.
    ''' </summary>
    Private Sub BindingSourceDataSourceChanged(sender As Object, e As EventArgs)
        ExcuteCellLinkTextToComboRefresh()
        DrawCheckBoxBackColor()
        SelectTopCell()
    End Sub
#End Region

#Region "キーPressイベント処理"
    ''' <summary>
    ''' Key code 13 is Enter. Enter combined with Ctrl or Alt is left to normal handling.
    ''' </summary>
    Private Function IsMustEnterKeyProcess(ByVal keyCode As Integer) As Boolean
        If My.Computer.Keyboard.CtrlKeyDown OrElse My.Computer.Keyboard.AltKeyDown Then
            Return False
        End If
        If keyCode <> 13 Then
            Return False

        End If
        Return True

    End Function
    ''' <summary>
    ''' Key code 9 is Tab. When StandardTab is on, the grid uses its built-in Tab behaviour, and
    ''' automatic Tab handling also has to be enabled through _isAutomaticTabKey.
    ''' </summary>
    Private Function IsMustTabKeyProcess(ByVal keyCode As Integer) As Boolean
        If StandardTab = True Then
            Return False
        End If
        If _isAutomaticTabKey = False Then
            Return False
        End If
        If My.Computer.Keyboard.CtrlKeyDown OrElse My.Computer.Keyboard.AltKeyDown Then
            Return False
        End If

        If keyCode <> 9 Then
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' The Ctrl, Alt and Shift state must match the form's settings exactly, not just include them.
    ''' If the form is set to Ctrl plus the search key, pressing Ctrl+Shift plus that key returns
    ''' False.
    ''' </summary>
    Private Function IsMustControlSearch(ByVal iSearch As IControlSearch, ByVal keyDownChar As Keys) As Boolean
        With Me
            If iSearch.ControlSearchMode = ControlSearchMode.NONE Then
                Return False
            End If
            Dim myF As FormExBase = MyForm()
            If My.Computer.Keyboard.CtrlKeyDown <> myF.ControlSearchUseCtrlKey Then
                Return False
            End If
            If My.Computer.Keyboard.AltKeyDown <> myF.ControlSearchUseAltKey Then
                Return False
            End If
            If My.Computer.Keyboard.ShiftKeyDown <> myF.ControlSearchUseShiftKey Then
                Return False
            End If
            If keyDownChar <> myF.ControlSearchKey Then
                Return False
            End If
            Return True
        End With
    End Function
#End Region

#Region "変更検知"
    ''' <summary>
    ''' Lists the names of visible, editable text, combo and checkbox columns. These are the columns
    ''' watched for user changes.
    ''' </summary>
    Private Function GetModifiedTargetColumn() As List(Of String)
        Dim ret As New List(Of String)
        For i As Integer = 0 To Me.Columns.Count - 1
            Dim clm As System.Windows.Forms.DataGridViewColumn = Me.Columns(i)
            If clm.ReadOnly Then Continue For
            If clm.Visible = False Then Continue For
            If TypeOf clm Is DataGridViewTextBoxColumnExBase _
                    OrElse TypeOf clm Is DataGridViewComboBoxColumnExBase _
                    OrElse TypeOf clm Is DataGridViewCheckBoxColumnExBase Then
                ret.Add(clm.Name)
            End If
        Next i
        Return ret
    End Function
#End Region

End Class
End Namespace

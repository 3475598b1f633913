' Adds editing, formatting, painting and row-deletion rules to the grid for its custom text box,
' combo box and check box columns. Editing starts in OnCellBeginEdit, which can refuse the last
' row. OnEditingControlShowing then hooks the key, text and draw handlers that enforce length
' limits, launch the column search and move to the next cell. OnCellEndEdit truncates, formats,
' updates linked combos, runs the error check and validates the form. Painting adds row numbers, a
' must-input tint and a search icon to the headers, and a header click on that icon starts the
' column's search. The flags _escCellEndEditCheck and _cellEnterForceNoEdit are set by one handler
' and read and cleared by a later event, so those calls must stay in that order.
Imports System.Text
Imports System.ComponentModel
Imports DravaLia.EnumType
Imports DravaLia.Intfs
Imports DravaLia.Utility.SharedString
Imports DravaLia.Utility.SharedControl
Imports DravaLia.Forms.DataGridViewColumn
Imports ControlSearchMode = DravaLia.EnumType.ControlSearchModeList

Namespace Forms
Partial Public Class DataGridViewExBase
    Inherits System.Windows.Forms.DataGridView
    Implements IControlClear
    Implements IUserModified
#Region "イベント定義(2)"
#End Region

#Region "フィールド定義(3)"
#End Region

#Region "Protected非共有(10)"
    ''' <summary>
    ''' セル編集開始時イベント
    ''' </summary>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnCellBeginEdit(e As System.Windows.Forms.DataGridViewCellCancelEventArgs)
        ' The edited cell's position is recorded before any check, so it is set even when editing
        ' is cancelled just below.
        _editRowIndex = e.RowIndex
        _editColIndex = e.ColumnIndex

        ' When MaxEditRows is 1 or more and the grid already holds MaxEditRows + 1 rows, editing
        ' the last row (index RowCount - 1) is refused. Example: MaxEditRows = 3 and RowCount = 4
        ' cancels edits on row 3 but allows rows 0 to 2. The header-click search uses the inverse
        ' of this test.
        If MaxEditRows >= 1 AndAlso RowCount >= MaxEditRows + 1 Then
            If e.RowIndex >= RowCount - 1 Then
                e.Cancel = True

                Return
            End If
        End If

        ' Column-specific preparation runs before MyBase.OnCellBeginEdit, so CellBeginEdit
        ' subscribers see the cell after it.
        If TypeOf Me.Columns(e.ColumnIndex) Is DataGridViewTextBoxColumnExBase Then
            Dim c As DataGridViewTextBoxColumnExBase = DirectCast(Columns(e.ColumnIndex), DataGridViewTextBoxColumnExBase)

            ' 入力文字数を設定
            SetMaxLengthBeginEdit(c, e.ColumnIndex, e.RowIndex)
            AutoFormatEnter(c, e.ColumnIndex, e.RowIndex)

        ElseIf TypeOf Me.Columns(e.ColumnIndex) Is DataGridViewComboBoxColumnExBase Then
            Dim c As DataGridViewComboBoxColumnExBase = DirectCast(Columns(e.ColumnIndex), DataGridViewComboBoxColumnExBase)

            ' Each edit starts with the combo's BindingSource positioned on its first item.
            If (TypeOf c.DataSource Is BindingSource) Then
                DirectCast(c.DataSource, BindingSource).Position = 0
            End If
        End If

        MyBase.OnCellBeginEdit(e)
    End Sub
    ''' <summary>
    ''' セル編集終了時イベント
    ''' </summary>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnCellEndEdit(e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' The key-press handler sets _escCellEndEditCheck around its own EndEdit. When it is set,
        ' the whole method is skipped, including the base call, so no CellEndEdit event is raised.
        ' The Finally clears the flag on every path, so it suppresses one end-edit at most.
        Try
            If _escCellEndEditCheck Then
                Exit Sub
            End If
        Finally
            _escCellEndEditCheck = False
        End Try

        ' The new row gets no truncation, formatting, linking or error check; only the base event
        ' is raised.
        If Rows(e.RowIndex).IsNewRow Then
            MyBase.OnCellEndEdit(e)
            Exit Sub
        End If

        If TypeOf Me.Columns(e.ColumnIndex) Is DataGridViewTextBoxColumnExBase Then
            ' A cell left with no value skips truncation, formatting and combo linking entirely.
            If Me(e.ColumnIndex, e.RowIndex).Value IsNot Nothing Then
                Dim c As DataGridViewTextBoxColumnExBase = DirectCast(Columns(e.ColumnIndex), DataGridViewTextBoxColumnExBase)
                Dim k As String = ItemStr(e.ColumnIndex, e.RowIndex)

                SetMaxLengthEndEdit(c, e.ColumnIndex, e.RowIndex)
                ' For SJis-limited columns, a value whose byte count from GetByteCountUni exceeds
                ' MaxInputLength is cut to that many bytes. Example: limit 10 and a 12-byte value
                ' leaves 10 bytes. SetMaxLengthEndEdit runs first.
                If c.IsMaxLengthSJis AndAlso GetByteCountUni(k) > c.MaxInputLength Then
                    Me(e.ColumnIndex, e.RowIndex).Value = ByteSubStringUni(k, c.MaxInputLength)
                End If

                AutoFormatLeave(c, e.ColumnIndex, e.RowIndex)
                ' Both text and combo columns push their value to linked cells after editing.
                ExcuteCellLinkTextToCombo(e.ColumnIndex, e.RowIndex, True)
            End If
        ElseIf TypeOf Me.Columns(e.ColumnIndex) Is DataGridViewComboBoxColumnExBase Then
            ExcuteCellLinkTextToCombo(e.ColumnIndex, e.RowIndex, True)
        End If

        ' The cell check runs only when IsDoCheckCellEndEdit is on and _runErrorCheck is AllCheck.
        ' A failing cell raises CellUserEditError carrying the cell and _isDoCheckAction.
        If IsDoCheckCellEndEdit AndAlso _runErrorCheck = ControlErrorCheckMode.AllCheck Then
            If ErrorCheckCell(e.ColumnIndex, e.RowIndex, Me(e.ColumnIndex, e.RowIndex).Value, True) = False Then
                Dim evt As New CellUserEditErrorEventArgs(Me(e.ColumnIndex, e.RowIndex), _isDoCheckAction)

                RaiseEvent CellUserEditError(Me, evt)
            End If
        End If

        ' While the current row has uncommitted changes, the owning form's Validate is called
        ' before the base CellEndEdit is raised.
        If IsCurrentRowDirty Then
            Dim Form As Form = Me.FindForm()

            Form.Validate()
        End If

        MyBase.OnCellEndEdit(e)
    End Sub
    ''' <summary>
    ''' セル編集時イベント
    ''' </summary>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnEditingControlShowing(e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs)
        ' The grid can hand back the same editing control on later edits. Each handler is removed
        ' before it is added so that subscriptions never stack up on a reused control.
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            Dim txt As DataGridViewTextBoxEditingControl = DirectCast(e.Control, DataGridViewTextBoxEditingControl)

            RemoveHandler txt.KeyDown, AddressOf EditingControlKeyDownForTextBox
            AddHandler txt.KeyDown, AddressOf EditingControlKeyDownForTextBox

            RemoveHandler txt.KeyPress, AddressOf EditingControlKeyPressForTextBox
            AddHandler txt.KeyPress, AddressOf EditingControlKeyPressForTextBox

            RemoveHandler txt.TextChanged, AddressOf EditingControlTextChangedForTextBox
            AddHandler txt.TextChanged, AddressOf EditingControlTextChangedForTextBox

            ' The editing text box takes the ImeMode of its column.
            If TypeOf Me.Columns(CurrentCellAddress.X) Is DataGridViewTextBoxColumnExBase Then
                txt.ImeMode = DirectCast(Columns(CurrentCellAddress.X), DataGridViewTextBoxColumnExBase).ImeMode
            End If

        ElseIf TypeOf e.Control Is DataGridViewComboBoxEditingControl Then
            If TypeOf Me.Columns(CurrentCellAddress.X) Is DataGridViewComboBoxColumnExBase Then
                Dim c As DataGridViewComboBoxColumnExBase = DirectCast(Columns(CurrentCellAddress.X), DataGridViewComboBoxColumnExBase)

                Dim cb As DataGridViewComboBoxEditingControl = DirectCast(e.Control, DataGridViewComboBoxEditingControl)
                ' DrawMode is reset to Normal on every showing, so a control reused from a
                ' multi-column combo does not keep owner drawing.
                cb.DropDownStyle = c.DropDownStyle
                cb.DrawMode = DrawMode.Normal

                If c.IsMultiColumn Then
                    cb.DrawMode = DrawMode.OwnerDrawFixed

                    ' The drop-down width is the sum of all multi-column DisplayWidth values.
                    ' Example: 50 + 120 + 80 gives 250. It is assigned to the column, not to the
                    ' editing control.
                    Dim total As Integer = 0
                    For Each ar As ComboMultiColumnSetting In GetMultiColumnSettingList(c)
                        total += ar.DisplayWidth
                    Next

                    c.DropDownWidth = total
                End If

                ' With _isResetComboSelectIndex on, a cell with no value shows no selected item in
                ' the combo.
                If _isResetComboSelectIndex AndAlso CurrentCell IsNot Nothing AndAlso CurrentCell.Value Is Nothing Then
                    cb.SelectedIndex = -1
                End If

                RemoveHandler cb.DrawItem, AddressOf EditingControlDrawItemForComboBox
                AddHandler cb.DrawItem, AddressOf EditingControlDrawItemForComboBox

                RemoveHandler cb.KeyDown, AddressOf EditingControlKeyDownForComboBox
                AddHandler cb.KeyDown, AddressOf EditingControlKeyDownForComboBox

                RemoveHandler cb.KeyPress, AddressOf EditingControlKeyPressForComboBox
                AddHandler cb.KeyPress, AddressOf EditingControlKeyPressForComboBox

                ' Only editable combo styles get the TextChanged handler. Such columns must have
                ' AutoComplete off; otherwise an exception is thrown whose message gives the
                ' column's Name and HeaderText.
                If c.DropDownStyle <> ComboBoxStyle.DropDownList Then
                    'DropDownList以外が選択されたコンボボックス形式の列には、AutoComplete=Falseを指定してください。
                    If c.AutoComplete Then
                        Dim sb As New StringBuilder
                        sb.Append("DropDownList以外が選択されたコンボボックス形式の列には、AutoComplete=Falseを指定してください。").AppendLine()
                        sb.Append("列名(物理)：" & c.Name).AppendLine()
                        sb.Append("列名(論理)：" & c.HeaderText)
                        Throw New Exception(sb.ToString)
                    End If

                    RemoveHandler cb.TextChanged, AddressOf EditingControlTextChangedForComboBox
                    AddHandler cb.TextChanged, AddressOf EditingControlTextChangedForComboBox

                End If
            End If
        End If

        MyBase.OnEditingControlShowing(e)
    End Sub
    ''' <summary>
    ''' セルフォーカス取得時に発生するイベント 
    ''' </summary>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnCellEnter(e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' Automatic edit start is skipped while _cellEnterForceNoEdit is set during a user row
        ' deletion.
        If _cellEnterForceNoEdit = False Then
            Dim Form As Form = Me.FindForm()
            ' Editing starts automatically only while the grid itself is the form's active
            ' control, matched by Name. Deleting rows and the edit check's EndEdit suppress it
            ' through _cellEnterForceNoEdit.
            If Form.ActiveControl IsNot Nothing AndAlso Form.ActiveControl.Name = Me.Name Then
                ' IsCellEdit decides whether the entered cell may be edited at all.
                If IsCellEdit(e.ColumnIndex, e.RowIndex) Then
                    ' These tests use the base DataGridView column types, so plain text box and
                    ' combo columns qualify too. Text cells start editing only when
                    ' _isBeginEditOnEnter is set. Combo cells always start editing and open their
                    ' list when IsEnterComboDropDown is set.
                    If TypeOf Me.Columns(e.ColumnIndex) Is DataGridViewTextBoxColumn Then
                        If _isBeginEditOnEnter Then
                            Me.BeginEdit(True)
                        End If
                    ElseIf TypeOf Me.Columns(e.ColumnIndex) Is DataGridViewComboBoxColumn Then
                        Me.BeginEdit(True)
                        If Me.EditingControl IsNot Nothing And TypeOf Me.EditingControl Is DataGridViewComboBoxEditingControl AndAlso IsEnterComboDropDown = True Then
                            DirectCast(Me.EditingControl, DataGridViewComboBoxEditingControl).DroppedDown = True
                        End If
                    End If
                End If
            End If
        End If

        ' The base CellEnter is raised whether or not editing was started.
        MyBase.OnCellEnter(e)
    End Sub
    ''' <summary>
    ''' セルでエラーが発生した場合に発生するイベント 
    ''' </summary>
    ''' <param name="displayErrorDialogIfNoHandler">不明</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnDataError(displayErrorDialogIfNoHandler As Boolean, e As System.Windows.Forms.DataGridViewDataErrorEventArgs)
        ' Header cells (negative indexes) go straight to the base handling.
        If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
            If TypeOf Me.Columns(e.ColumnIndex) Is DataGridViewComboBoxColumnExBase Then
                Dim cell As DataGridViewCell = Me(e.ColumnIndex, e.RowIndex)
                ' A bad combo value is cleared and the cell is re-checked with the cleared value.
                ' Returning before the base call means neither the DataError event nor its default
                ' dialog occurs for this column type.
                cell.Value = Nothing

                e.Cancel = False

                MyErrorCheckCell(e.ColumnIndex, e.RowIndex, cell.Value, False)

                Exit Sub
            ElseIf TypeOf Me.Columns(e.ColumnIndex) Is DataGridViewCheckBoxColumnExBase Then
                Dim cell As DataGridViewCell = Me(e.ColumnIndex, e.RowIndex)
                Dim c As DataGridViewCheckBoxColumnExBase = DirectCast(Columns(e.ColumnIndex), DataGridViewCheckBoxColumnExBase)
                ' A check box cell with bad data falls back to its column's FalseValue, again
                ' without reaching the base handling.
                cell.Value = c.FalseValue

                e.Cancel = False
                Exit Sub
            End If
        End If

        MyBase.OnDataError(displayErrorDialogIfNoHandler, e)
    End Sub
    ''' <summary>
    ''' セル表示時Format変換処理
    ''' </summary>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks>
    ''' </remarks>
    Protected Overrides Sub OnCellFormatting(e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)
        ' Only text box columns set to Numeric auto-format are touched; every other column keeps
        ' the base formatting.
        If e.ColumnIndex >= 0 AndAlso TypeOf Me.Columns(e.ColumnIndex) Is DataGridViewTextBoxColumnExBase Then
            Dim col As DataGridViewTextBoxColumnExBase = DirectCast(Me.Columns(e.ColumnIndex), DataGridViewTextBoxColumnExBase)
            Select Case col.IsAutoFormat
                Case DataGridViewTextBoxColumnExBase.AutoFormatList.Numeric
                    If e.Value IsNot Nothing Then
                        ' While the current cell is in edit mode, its value is shown without
                        ' separators. Example: "1,234.5" becomes "1234.5".
                        If CurrentCell IsNot Nothing AndAlso IsCurrentCellInEditMode AndAlso CurrentCell.Equals(Me(e.ColumnIndex, e.RowIndex)) Then
                            e.Value = Convert.ToString(e.Value).Replace(",", "")
                            e.FormattingApplied = True
                        Else
                            Dim dec As Decimal = 0
                            ' Outside editing, the value is parsed and shown with thousands
                            ' separators. Example: MaxNumericSyosu = 2 builds
                            ' "#,##0.00##########", so 1234.5 shows as "1,234.50". With 0 decimals
                            ' and a "." in the text, "#,##0.0##########" shows "1234.50" as
                            ' "1,234.5". A value that fails to parse is left as is.
                            If Decimal.TryParse(Convert.ToString(e.Value), dec) Then
                                Dim sb As New StringBuilder

                                sb.Append("#,##0")
                                If col.MaxNumericSyosu > 0 Then
                                    sb.Append(".").Append("".PadRight(col.MaxNumericSyosu, "0"c)).Append("##########")
                                Else
                                    If Convert.ToString(e.Value).IndexOf(".") > -1 Then
                                        sb.Append(".0##########")
                                    End If
                                End If
                                e.Value = dec.ToString(sb.ToString)
                                e.FormattingApplied = True
                            End If
                        End If
                    End If
            End Select
        End If

        MyBase.OnCellFormatting(e)
    End Sub
    ''' <summary>
    ''' isPaint records whether this method has already painted the cell. Each later section then
    ''' paints the full cell at most once, and Handled can stop the default painting.
    ''' </summary>
    Protected Overrides Sub OnCellPainting(e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
        Dim isPaint As Boolean = False

        ' With _drawFocusLine off, every cell is painted here without its focus rectangle.
        If _drawFocusLine = False Then
            ' PaintPartsからFocusを抜いたものを指定してCell描画をする
            e.Paint(e.ClipBounds, e.PaintParts And Not DataGridViewPaintParts.Focus)
            isPaint = True
        End If

        If DrawHeaderSeq <> DrawHeaderSeqList.None Then
            ' Row header cells get a sequence label, right-aligned and vertically centred inside
            ' bounds shrunk by 7 px on each side and 2 px top and bottom.
            If e.ColumnIndex < 0 AndAlso e.RowIndex >= 0 Then
                If isPaint = False Then
                    e.Paint(e.ClipBounds, DataGridViewPaintParts.All)
                    isPaint = True
                End If

                Dim rect As Rectangle = e.CellBounds
                rect.Inflate(-7, -2)

                Dim strFmt As String = "( {0} )"
                ' A custom format is used only if it contains "{0}"; otherwise "( {0} )" applies.
                If _drawHeaderSeqFormatString.IndexOf("{0}") >= 0 Then
                    strFmt = _drawHeaderSeqFormatString
                End If

                Select Case DrawHeaderSeq
                    Case DrawHeaderSeqList.RowNumber
                        ' Numbers are one-based. Example: row index 8 shows "( 0009 )" with
                        ' RowNumber and "( 9 )" with RowNumberUnFormat.
                        strFmt = String.Format(strFmt, (e.RowIndex + 1).ToString.PadLeft(4, "0"c))
                    Case DrawHeaderSeqList.RowNumberUnFormat
                        strFmt = String.Format(strFmt, (e.RowIndex + 1).ToString())
                End Select
                TextRenderer.DrawText(e.Graphics, strFmt, e.CellStyle.Font, rect, e.CellStyle.ForeColor, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
            End If
        End If

        ' Column header cells are painted in full first, so the tint and icon land on top of the
        ' base header.
        If e.RowIndex = -1 AndAlso e.ColumnIndex >= 0 Then
            If isPaint = False Then
                e.Paint(e.ClipBounds, DataGridViewPaintParts.All)
                isPaint = True
            End If

            Dim isMustInput As Boolean = False
            Dim isShowSearchIcon As Boolean = False

            ' Combo columns mark required input with IsMustSelect and text columns with
            ' IsMustInput. For either, ShowSearchIcon Default shows the icon only when a search
            ' mode is set, Show always shows it, and any other value hides it.
            If TypeOf Me.Columns(e.ColumnIndex) Is DataGridViewComboBoxColumnExBase Then
                Dim cols As DataGridViewComboBoxColumnExBase = DirectCast(Columns(e.ColumnIndex), DataGridViewComboBoxColumnExBase)
                If cols.IsMustSelect Then
                    isMustInput = True
                End If
                Select Case cols.ShowSearchIcon
                    Case DataGridViewColumnShowSearchIcon.Default
                        If cols.ControlSearchMode <> ControlSearchMode.None Then
                            isShowSearchIcon = True
                        End If
                    Case DataGridViewColumnShowSearchIcon.Show
                        isShowSearchIcon = True
                End Select

            ElseIf TypeOf Me.Columns(e.ColumnIndex) Is DataGridViewTextBoxColumnExBase Then
                Dim colt As DataGridViewTextBoxColumnExBase = DirectCast(Columns(e.ColumnIndex), DataGridViewTextBoxColumnExBase)

                If colt.IsMustInput Then
                    isMustInput = True
                End If
                Select Case colt.ShowSearchIcon
                    Case DataGridViewColumnShowSearchIcon.Default
                        If colt.ControlSearchMode <> ControlSearchMode.None Then
                            isShowSearchIcon = True
                        End If
                    Case DataGridViewColumnShowSearchIcon.Show
                        isShowSearchIcon = True
                End Select
            End If

            If _drawMustInputHeader Then
                If isMustInput Then
                    ' The tint uses the configured colour at alpha 30, so the header text stays
                    ' visible beneath it.
                    Using br As New SolidBrush(Color.FromArgb(30, _drawMustInputHeaderColor))
                        e.Graphics.FillRectangle(br, e.CellBounds)
                    End Using
                End If
            End If

            If isShowSearchIcon Then
                Using img As Image = GetSearchIcon()
                    Dim pt As Point = GetDrawSearchIconPoint(e.CellBounds)
                    ' The icon is drawn normally only when the grid is enabled and the column is
                    ' editable; otherwise it is drawn greyed.
                    If Me.Enabled Then
                        If Columns(e.ColumnIndex).ReadOnly = False Then
                            e.Graphics.DrawImage(img, pt)
                        Else
                            ControlPaint.DrawImageDisabled(e.Graphics, img, pt.X, pt.Y, Color.Silver)
                        End If
                    Else
                        ControlPaint.DrawImageDisabled(e.Graphics, img, pt.X, pt.Y, Color.Silver)
                    End If
                End Using
            End If
        End If

        ' Cells this method did not paint fall through to the default painting.
        If isPaint Then e.Handled = True

        MyBase.OnCellPainting(e)
    End Sub
    Protected Overrides Sub OnDataSourceChanged(e As System.EventArgs)
        ' The base event runs first, so the refreshes below act on the new data. They are skipped
        ' in the designer.
        MyBase.OnDataSourceChanged(e)

        If Not Me.DesignMode Then
            ExcuteCellLinkTextToComboRefresh()
            DrawCheckBoxBackColor()
            SelectTopCell()
        End If
    End Sub
#End Region

#Region "Public非共有(2)"
    ''' <summary>
    ''' DataSource プロパティ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shadows Property DataSource As Object
        Get
            Return MyBase.DataSource
        End Get
        Set(value As Object)
            ' The handler is detached from the old BindingSource before the switch and attached to
            ' the new one, so BindingSourceDataSourceChanged follows only the current source.
            ' Because the property uses Shadows, this setter runs only through a
            ' DataGridViewExBase-typed reference.
            If Me.DesignMode = False AndAlso TypeOf MyBase.DataSource Is BindingSource Then
                RemoveHandler DirectCast(MyBase.DataSource, BindingSource).DataSourceChanged, AddressOf BindingSourceDataSourceChanged
            End If

            MyBase.DataSource = value

            If Me.DesignMode = False AndAlso value IsNot Nothing AndAlso TypeOf MyBase.DataSource Is BindingSource Then
                AddHandler DirectCast(MyBase.DataSource, BindingSource).DataSourceChanged, AddressOf BindingSourceDataSourceChanged
            End If
        End Set
    End Property
    ''' <summary>
    ''' セルダブルクリック時動作
    ''' </summary>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnCellDoubleClick(e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' Only double-clicks on data cells, not headers, raise the row-select event.
        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 Then
            RaiseUserRowSelectEvent(e.RowIndex)
        End If
        MyBase.OnCellDoubleClick(e)
    End Sub
    ''' <summary>
    ''' コントロール検索アイコン
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub DataGridViewExBase_ColumnHeaderMouseClick(sender As Object, e As Windows.Forms.DataGridViewCellMouseEventArgs) Handles Me.ColumnHeaderMouseClick
        ' A search starts from a header click only if all of these hold: left button; the current
        ' cell lies in the clicked column and is editable and visible; the column implements
        ' IControlSearch with a search mode set; the current row is editable under the MaxEditRows
        ' rule; and the click falls on the icon.
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub

        If CurrentCell IsNot Nothing Then
            Dim cell As DataGridViewCell = CurrentCell

            If e.RowIndex < 0 AndAlso e.ColumnIndex >= 0 Then
                If cell.ColumnIndex = e.ColumnIndex AndAlso cell.ReadOnly = False AndAlso cell.Visible Then
                    If TypeOf Me.Columns(e.ColumnIndex) Is IControlSearch Then
                        Dim Col As IControlSearch = DirectCast(Me.Columns(e.ColumnIndex), IControlSearch)

                        If Col.ControlSearchMode <> ControlSearchMode.None Then
                            If MaxEditRows < 1 OrElse RowCount < MaxEditRows + 1 OrElse CurrentCell.RowIndex < RowCount - 1 Then
                                If IsClickSearchIcon(e) Then
                                    Col.ControlSearchExcute()
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' 行ヘッダクリック時動作
    ''' </summary>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnRowHeaderMouseClick(e As Windows.Forms.DataGridViewCellMouseEventArgs)
        'DataGridView のセルが EDIT モードであれば、EndEditする
        If CurrentCell IsNot Nothing Then
            If CurrentCell.IsInEditMode Then
                EndEdit()
            End If
        End If
        MyBase.OnRowHeaderMouseClick(e)
    End Sub
    ''' <summary>
    ''' 行削除前に呼び出されるイベント
    ''' </summary>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnUserDeletingRow(e As DataGridViewRowCancelEventArgs)
        ' UserPreDeletingRow subscribers can cancel first. Only if they do not does RowDeleteMsg
        ' ask for confirmation, and a False answer cancels. The base UserDeletingRow then sees the
        ' combined result.
        Dim ea As New UserPreDeletingRowEventArgs(e.Row)
        RaiseEvent UserPreDeletingRow(Me, ea)
        e.Cancel = ea.Cancel
        If e.Cancel = False Then
            If RowDeleteMsg() = False Then
                e.Cancel = True
            End If
        End If

        MyBase.OnUserDeletingRow(e)

        If e.Cancel = False Then
            ' A deletion that goes ahead sets _cellEnterForceNoEdit, so cell entries during the
            ' removal do not start editing. The flag is not set when the grid has exactly two rows
            ' and allows adding rows.
            If Me.Rows.Count <> 2 OrElse Me.AllowUserToAddRows = False Then
                _cellEnterForceNoEdit = True
            End If
        End If

    End Sub
    ''' <summary>
    ''' 行削除後に呼び出されるイベント
    ''' </summary>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnUserDeletedRow(e As DataGridViewRowEventArgs)
        Try
            ' After a deletion, the current row is selected unless it is the new row. The Finally
            ' clears the flag even if the selection throws.
            If CurrentRow IsNot Nothing AndAlso CurrentRow.IsNewRow = False Then
                CurrentRow.Selected = True
            End If
        Finally
            _cellEnterForceNoEdit = False
        End Try

        MyBase.OnUserDeletedRow(e)
    End Sub
    Protected Overrides Sub OnCurrentCellDirtyStateChanged(e As System.EventArgs)
        ' The base handling runs first; the commits below follow it.
        MyBase.OnCurrentCellDirtyStateChanged(e)

        If CurrentCellAddress.X >= 0 Then
            If CurrentCellAddress.Y >= 0 Then
                If IsCurrentCellDirty Then
                    Dim cc As System.Windows.Forms.DataGridViewColumn = Me.Columns(CurrentCellAddress.X)

                    If TypeOf cc Is DataGridViewComboBoxColumnExBase Then
                        ' DataGridViewComboBoxColumnの場合

                        Dim ccb As DataGridViewComboBoxColumnExBase = DirectCast(cc, DataGridViewComboBoxColumnExBase)
                        ' A combo with a linked text column commits as soon as its selection
                        ' changes, so the linked text updates immediately rather than when the
                        ' cell is left. Exit Sub keeps combo columns out of the check box branch.
                        If ccb.LinkTextColumnName <> "" Then
                            CommitEdit(DataGridViewDataErrorContexts.Commit)

                            ExcuteCellLinkTextToCombo(True)
                        End If

                        Exit Sub
                    End If

                    If TypeOf cc Is DataGridViewCheckBoxColumnExBase Then
                        ' DataGridViewCheckBoxColumnの場合

                        Dim cch As DataGridViewCheckBoxColumnExBase = DirectCast(cc, DataGridViewCheckBoxColumnExBase)
                        ' A check box column with IsChangeCheckColor commits at once, so the row's
                        ' background colour follows each click.
                        If cch.IsChangeCheckColor = True Then
                            CommitEdit(DataGridViewDataErrorContexts.Commit)

                            DrawCheckBoxBackColor(cch, CurrentCell.RowIndex)
                        End If
                    End If
                End If
            End If
        End If

    End Sub

#End Region

#Region "Private(13)"
    ''' <summary>
    ''' コントロール検索アイコン取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetSearchIcon() As Image
        Return My.Resources.search16
    End Function
    ''' <summary>
    ''' コントロール検索アイコン描画座標取得
    ''' </summary>
    ''' <param name="rect">描画を行う場所の座標</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetDrawSearchIconPoint(ByVal rect As Rectangle) As Point
        ' The icon is loaded here only to read its size.
        Using img As Image = GetSearchIcon()
            Return GetDrawSearchIconPoint(img, rect)
        End Using
    End Function
    ''' <summary> 
    ''' コントロール検索アイコン描画座標取得
    ''' </summary>
    ''' <param name="img"></param>
    ''' <param name="rect"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetDrawSearchIconPoint(ByVal img As Image, ByVal rect As Rectangle) As Point
        ' The icon sits 2 px from the right edge and is centred vertically. Example: bounds (100,
        ' 0, 80, 24) and a 16x16 icon give (162, 4).
        Return New Point(rect.X + rect.Width - img.Width - 2, rect.Y + ((rect.Height - img.Height) \ 2))
    End Function
    ''' <summary>
    ''' クリックした座標からコントロール検索が必要なアイコンがクリックされたか判定
    ''' </summary>
    ''' <param name="e">イベントパラメータ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsClickSearchIcon(ByVal e As DataGridViewCellMouseEventArgs) As Boolean
        ' The mouse coordinates are relative to the header cell, so the icon's hit box is computed
        ' on a rectangle at the origin sized to the column width and header height. Both edges are
        ' inclusive. Example: width 80, height 24 and a 16x16 icon give hits for X 62 to 78 and Y
        ' 4 to 20.
        Dim rect As New Rectangle(0, 0, Me.Columns(e.ColumnIndex).Width, Me.ColumnHeadersHeight)
        Dim rectIcon As Rectangle = Nothing
        Dim pt As Point = GetDrawSearchIconPoint(rect)
        Using img As Image = GetSearchIcon()
            rectIcon = New Rectangle(pt.X, pt.Y, img.Width, img.Height)
        End Using

        If rectIcon.X <= e.X AndAlso e.X <= rectIcon.X + rectIcon.Width Then
            If rectIcon.Y <= e.Y AndAlso e.Y <= rectIcon.Y + rectIcon.Height Then
                Return True
            End If
        End If

        Return False
    End Function
    ''' <summary>
    ''' TextBoxセル編集中にキーが押された時
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub EditingControlKeyDownForTextBox(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' KeyPress only carries the character, so the last key code is kept here for the KeyPress
        ' handler's search-key test.
        _editTextKeyDownChar = e.KeyCode
    End Sub
    ''' <summary>
    ''' TextBoxセル編集中にキーを押すとコールされる
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub EditingControlKeyPressForTextBox(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If TypeOf Me.Columns(CurrentCell.ColumnIndex) Is DataGridViewTextBoxColumnExBase Then
            Dim col As DataGridViewTextBoxColumnExBase = DirectCast(Me.Columns(CurrentCell.ColumnIndex), DataGridViewTextBoxColumnExBase)
            Dim txt As TextBox = DirectCast(sender, TextBox)

            If TypeOf col Is IControlSearch Then
                Dim ctl As IControlSearch = col
                ' When the key should start a search, the edit is ended with _escCellEndEditCheck
                ' set, so OnCellEndEdit skips its formatting, checks and event. The Finally also
                ' clears the flag when EndEdit does not reach OnCellEndEdit. The key is then
                ' consumed.
                If IsMustControlSearch(ctl, _editTextKeyDownChar) Then

                    Try
                        _escCellEndEditCheck = True
                        EndEdit()
                    Finally
                        _escCellEndEditCheck = False
                    End Try

                    ctl.ControlSearchExcute()
                    e.Handled = True
                    Exit Sub
                End If
            End If

            ' Error checking and auto-move happen only when MaxLengthSJisKeyPress returns False.
            If MaxLengthSJisKeyPress(txt.Text, col.MaxInputLength, txt.SelectedText, e, col.IsMaxLengthSJis) = False Then
                If ErrorCheckKeyPressForTextBox(e, col) Then
                    e.Handled = True
                    Exit Sub
                End If

                Call MaxLengthAutoMove(col, txt, e)
            End If
        End If
    End Sub
    ''' <summary>
    ''' 入力桁数に満たした時、自動的に次セルへ移動する処理を行う
    ''' </summary>
    ''' <param name="col">列オブジェクト</param>
    ''' <param name="txt">テキストボックス</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub MaxLengthAutoMove(ByVal col As DataGridViewTextBoxColumnExBase, ByVal txt As TextBox, ByVal e As KeyPressEventArgs)
        ' Auto-move fires only when the byte count after the key replaces the selection exactly
        ' equals MaxInputLength. Example: limit 4, text "123", nothing selected, typing "4" gives
        ' 3 + 1 - 0 = 4 and moves. Selecting "34" in "1234" and typing "5" gives 4 + 1 - 2 = 3 and
        ' stays.
        If IsKeyPressSystemKey(e) = False Then
            If col.IsMaxLengthAutoMove Then
                If GetByteCountUni(txt.Text) + GetByteCountUni(e.KeyChar) - GetByteCountUni(txt.SelectedText) = col.MaxInputLength Then
                    ' Marking the key handled stops the default insertion, so the text is rebuilt
                    ' by hand: the character goes in at the caret, or replaces the selection.
                    e.Handled = True

                    If txt.SelectedText.Length = 0 Then
                        txt.Text = txt.Text.Insert(txt.SelectionStart, e.KeyChar)
                    Else
                        Dim sb As New StringBuilder

                        If txt.SelectionStart > 0 Then
                            sb.Append(txt.Text.Substring(0, txt.SelectionStart))
                        End If

                        sb.Append(e.KeyChar)

                        If txt.SelectionStart + txt.SelectionLength < txt.TextLength Then
                            sb.Append(txt.Text.Substring(txt.SelectionStart + txt.SelectionLength))
                        End If

                        txt.Text = sb.ToString()
                    End If

                    ' The focus moves to the next cell only when DoCheckUserEdit accepts the
                    ' current cell's value.
                    If DoCheckUserEdit(CurrentCell.Value) = True Then
                        SelectNextCell()
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' TextBoxセルに入力中の文字が変化すると発生するイベント
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub EditingControlTextChangedForTextBox(ByVal sender As Object, ByVal e As EventArgs)
        ' On each text change the length limit is applied before the automatic cast.
        If TypeOf Me.Columns(CurrentCell.ColumnIndex) Is DataGridViewTextBoxColumnExBase Then
            Dim col As DataGridViewTextBoxColumnExBase = DirectCast(Me.Columns(CurrentCell.ColumnIndex), DataGridViewTextBoxColumnExBase)
            Dim txt As TextBox = DirectCast(sender, TextBox)

            MaxLengthTextChangedForTextBox(col, txt)

            AutoCastTextChangedForTextBox(col, txt)
        End If
    End Sub
#End Region

End Class
End Namespace

' Adds cell and row helpers to the grid. Setting a cell or row read-only recolours its cells from
' two designer-set styles. UserModified compares current values against a per-row snapshot. Other
' members clear data and errors, remove or reorder rows, set a checkbox column in bulk, move the
' current cell, and run a staged validation. Validation runs in a fixed order: begin events and a
' begin hook, then the visible cells of each visible data row, then a row check for rows whose
' cells all passed, then end events and an end hook. The flags _escCellEndEditCheck and
' _cellEnterForceNoEdit are raised around EndEdit, data-source clears, row removal and row moves,
' and each is lowered in a Finally block so an exception does not leave it set.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Windows.Forms
Imports System.ComponentModel
Imports DravaLia.Errors
Imports DravaLia.Intfs
Imports RunErrorCheckType = DravaLia.EnumType.ControlErrorCheckMode

Namespace Forms

    '■■■ DataGridView基本機能拡張クラス ■■■
    Partial Public Class DataGridViewExBase
        Inherits DataGridView
        Implements IControlClear, IUserModified

#Region "公開プロパティ"

#Region "---- デザイン系 ----"

        '/// <summary>
        '/// 編集可能セルのデフォルトスタイルを設定する情報
        '/// </summary>
        <Browsable(True)> _
        <Description("編集可能セルのデフォルトスタイルを設定する情報を取得します。")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        <Category("Extend - デザイン")> _
        Public Overridable ReadOnly Property MyDefaultCellStyleNormal() As DataGridViewCellStyleExBase
            Get
                ' Returns the same style object each time. SetCellBackColor reads its BackColor
                ' for editable cells. Content serialization makes the designer write this style's
                ' own properties rather than assign a new object.
                Return _myDefaultCellStyleNormal
            End Get
        End Property

        '/// <summary>
        '/// 編集不可(ReadOnly)セルのデフォルトスタイルを設定する情報
        '/// </summary>
        <Browsable(True)> _
        <Description("編集不可(ReadOnly)セルのデフォルトスタイルを設定する情報を取得します。")> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
        <Category("Extend - デザイン")> _
        Public Overridable ReadOnly Property MyDefaultCellStyleReadOnly() As DataGridViewCellStyleExBase
            Get
                ' SetCellBackColor copies this style's BackColor onto every cell whose effective
                ' ReadOnly is True.
                Return _myDefaultCellStyleReadOnly
            End Get
        End Property

#End Region '---- デザイン系 ----

#Region "---- データ出力 ----"

        '/// <summary>
        '/// データ出力時ヘッダ行を出力するか
        '/// </summary>
        <Browsable(True)> _
        <Description("データ出力でヘッダ行を出力する場合はTrueを設定します。")> _
        <DefaultValue(True)> _
        <Category("Extend - データ出力")> _
        Public Overridable Property IsExportHeader() As Boolean
            Set(ByVal value As Boolean)
                ' The DefaultValue attribute only tells the designer which value it need not
                ' serialize; it does not initialise this field.
                _isExportHeader = value
            End Set
            Get
                Return _isExportHeader
            End Get
        End Property

#End Region '---- データ出力 ----

#End Region '公開プロパティ

#Region "セル/行状態設定用メソッド"

#Region "---- セル/行設定系 ----"

        '/// <summary>
        '/// セルReadOnly設定/解除(コード)
        '/// </summary>
        '/// <param name="columnIndex"></param>
        '/// <param name="rowIndex"></param>
        '/// <param name="value"></param>
        '/// <remarks></remarks>
        Public WriteOnly Overridable Property CellReadOnly(ByVal columnIndex As Integer, ByVal rowIndex As Integer) As Boolean
            Set(ByVal value As Boolean)
                ' Reaches the cell by its column index directly, not through the column's Name.
                Dim targetCell As DataGridViewCell = Me.Item(columnIndex, rowIndex)

                ' If the cell is already in the requested state, the method returns before
                ' SetCellBackColor, so the cell keeps whatever background it currently has.
                If targetCell.ReadOnly = value Then
                    Exit Property
                End If

                targetCell.ReadOnly = value

                ' The recolour has to come after the assignment, because SetCellBackColor chooses
                ' the colour from the new ReadOnly value.
                SetCellBackColor(targetCell)
            End Set
        End Property

        '/// <summary>
        '/// セルReadOnly設定/解除(コード)
        '/// </summary>
        '/// <param name="columnName"></param>
        '/// <param name="rowIndex"></param>
        '/// <param name="value"></param>
        '/// <remarks></remarks>
        Public WriteOnly Overridable Property CellReadOnly(ByVal columnName As String, ByVal rowIndex As Integer) As Boolean
            Set(ByVal value As Boolean)
                ' This behaves like the index overload, except that Item(String, Integer) finds
                ' the column by its Name.
                Dim targetCell As DataGridViewCell = Me.Item(columnName, rowIndex)

                If targetCell.ReadOnly = value Then
                    Exit Property
                End If

                targetCell.ReadOnly = value

                ' The cell is recoloured only when its state actually changed.
                SetCellBackColor(targetCell)

            End Set
        End Property

        '/// <summary>
        '/// 行ReadOnly設定/解除(コード)
        '/// </summary>
        '/// <param name="rowIndex"></param>
        '/// <param name="value"></param>
        '/// <remarks></remarks>
        Public WriteOnly Overridable Property RowReadOnly(ByVal rowIndex As Integer) As Boolean
            Set(ByVal value As Boolean)
                ' Setting ReadOnly on the row changes the effective ReadOnly of each of its cells,
                ' so the cells are recoloured below.
                Dim targetRow As DataGridViewRow = Rows(rowIndex)

                If targetRow.ReadOnly = value Then
                    Exit Property
                End If

                targetRow.ReadOnly = value

                ' Every column is revisited, including cells already read-only through their
                ' column, because SetCellBackColor goes by each cell's effective state after the
                ' row change.
                For n As Integer = 0 To Me.ColumnCount - 1
                    SetCellBackColor(targetRow.Cells(n))
                Next

            End Set
        End Property

        '/// <summary>
        '/// セルのReadOnly設定からBackColorを変更
        '/// </summary>
        '/// <param name="cell"></param>
        '/// <remarks></remarks>
        Private Sub SetCellBackColor(ByVal cell As DataGridViewCell)

            ' cell.ReadOnly is the effective value, so a cell made read-only through its row or
            ' its column also gets the read-only colour.
            If cell.ReadOnly = True Then

                cell.Style.BackColor = Me.MyDefaultCellStyleReadOnly.BackColor

            Else

                ' A freshly built style serves as the reference for an untouched default. If the
                ' Normal style still has that default BackColor, the cell takes the row's
                ' inherited colour, such as an alternating-row colour; otherwise the configured
                ' Normal colour is applied.
                Dim dc As New DataGridViewCellStyleExBase()

                If dc.BackColor = Me.MyDefaultCellStyleNormal.BackColor Then
                    ' The inherited colour is written explicitly onto the cell's own style, which
                    ' replaces the read-only colour that was set there earlier.
                    cell.Style.BackColor = Rows(cell.RowIndex).InheritedStyle.BackColor
                Else
                    cell.Style.BackColor = MyDefaultCellStyleNormal.BackColor
                End If

            End If

        End Sub

#End Region '---- セル/行設定系 ----

#End Region 'セル/行設定用メソッド

#Region "入力チェック"

        '/// <summary>
        '/// ユーザー編集されているか
        '/// </summary>
        '/// <value></value>
        '/// <returns></returns>
        '/// <remarks></remarks>
        <Browsable(False)> _
        Public ReadOnly Property UserModified() As Boolean Implements IUserModified.UserModified
            Get
                ' A grid the user cannot edit (disabled, hidden or read-only) never reports
                ' changes, whatever its values.
                If Not Me.Enabled OrElse Not Me.Visible OrElse Me.ReadOnly Then
                    Return False
                End If

                ' GetModifiedTargetColumn supplies the column names to compare. With none, nothing
                ' can count as modified.
                Dim modifiedColumns As List(Of String) = GetModifiedTargetColumn()

                If modifiedColumns.Count = 0 Then
                    Return False
                End If

                ' The new-row placeholder is left out when AllowUserToAddRows is on. For example,
                ' 3 data rows plus the placeholder give Rows.Count 4, which is compared against 3
                ' snapshots.
                Dim allowAddRows As Integer = 0
                If Me.AllowUserToAddRows Then allowAddRows = 1

                ' _modifiedValue holds one dictionary of column values per data row. If the number
                ' of snapshots differs from the number of data rows, rows were added or removed,
                ' and the grid counts as modified without any value being compared.
                If _modifiedValue.Count <> Me.Rows.Count - allowAddRows Then
                    Return True
                End If

                Dim r As Integer

                '変更されているのに、審査されていない行がある場合、保存可能行ありとする
                For r = 0 To Me.Rows.Count - allowAddRows - 1

                    ' Snapshots are matched to rows by position: the r-th dictionary is compared
                    ' with the r-th row.
                    Dim colDic As Dictionary(Of String, Object) = _modifiedValue.Item(r)

                    For Each col As String In modifiedColumns
                        Dim oldValue As Object = Me.Item(col, r).Value
                        Dim newValue As Object = colDic.Item(col)

                        ' Two Nothing values mean unchanged. When only one side is Nothing, an
                        ' empty string on the other side counts as equal, so Nothing against "" is
                        ' skipped, but Nothing against 0 counts as a change.
                        If oldValue IsNot Nothing OrElse newValue IsNot Nothing Then

                            If oldValue Is Nothing OrElse newValue Is Nothing Then

                                If (TypeOf oldValue Is String AndAlso _
                                        String.IsNullOrEmpty(CType(oldValue, String))) OrElse _
                                   (TypeOf newValue Is String AndAlso _
                                        String.IsNullOrEmpty(CType(newValue, String))) Then

                                    ' This skips to the next column of the same row, not to the
                                    ' next row.
                                    Continue For

                                End If

                                Return True

                            ElseIf Not oldValue.Equals(newValue) Then
                                ' Values are compared with Equals, so the type matters: an Integer
                                ' 1 and a Decimal 1 are reported as different.
                                Return True
                            End If

                        End If

                    Next

                Next

                ' This is reached only when the counts match and every compared column in every
                ' row matched its snapshot.
                Return False

            End Get

        End Property

#End Region '入力チェック

#Region "コントロールクリア"

        '/// <summary>
        '/// コントロールクリアと同時にエラークリアも実施
        '/// </summary>
        '/// <remarks></remarks>
        Public Sub ControlClear() Implements IControlClear.ControlClear

            ' _isNowControlClear stays True for the whole clear, including while ControlClearing
            ' and ControlCleared handlers run. The Finally lowers it even after a cancel or an
            ' exception.
            Try
                _isNowControlClear = True

                Dim args As New ControlClearingEventArgs()

                RaiseEvent ControlClearing(Me, args)
                ' Cancelling skips the data clear, the error clear and the ControlCleared event.
                ' Exit Try still runs the Finally.
                If (args.Cancel) Then
                    Exit Try
                End If

                ' _isControlClear decides whether data is removed. When it is False, only the
                ' errors are cleared, and ControlCleared is still raised.
                If _isControlClear Then
                    '▼DataSourceがBindingSourceの場合、Clear
                    If Me.DataSource IsNot Nothing AndAlso _
                            TypeOf Me.DataSource Is BindingSource Then

                        ' The current edit is ended before the list is emptied, so the editing
                        ' control is not left holding a value for a row that is about to be
                        ' removed. The flag is lowered in Finally even if EndEdit throws.
                        Try
                            Me._escCellEndEditCheck = True
                            Me.EndEdit()
                        Finally
                            Me._escCellEndEditCheck = False
                        End Try

                        ' The flag is held while the BindingSource empties, because removing the
                        ' rows moves the current cell and triggers cell-enter handling.
                        Me._cellEnterForceNoEdit = True

                        Try
                            CType(Me.DataSource, BindingSource).Clear()
                        Finally
                            Me._cellEnterForceNoEdit = False
                        End Try

                        '▼DataSourceがBindingSource以外の場合、全データ削除
                    ElseIf Me.DataSource IsNot Nothing Then
                        ' Any other data source is unbound, which takes its rows out of the grid.
                        Me.DataSource = Nothing
                    Else

                        ' In an unbound grid the rows are removed from last to first, so the lower
                        ' indices stay valid; the placeholder is skipped because the grid will not
                        ' remove it. With 3 data rows plus the placeholder, lastRowIndex is 2 and
                        ' rows 2, 1 and 0 are removed.
                        Dim lastRowIndex As Integer = Me.Rows.Count - 1
                        If Me.AllowUserToAddRows Then lastRowIndex -= 1
                        For i As Integer = lastRowIndex To 0 Step -1

                            Me.Rows.RemoveAt(i)

                        Next

                    End If

                End If
                ' Errors are cleared after the data, and also when _isControlClear left the data
                ' in place.
                ErrorClearAll()

                Dim args2 As New ControlClearedEventArgs()

                RaiseEvent ControlCleared(Me, args2)
            Finally
                _isNowControlClear = False
            End Try

        End Sub

#End Region

#Region "エラークリア用メソッド"

        '/// <summary>
        '/// 全行エラークリア
        '/// </summary>
        '/// <remarks></remarks>
        Public Sub ErrorClearAll()
            ' RowCount includes the new-row placeholder, so its cells are cleared as well.
            For i As Integer = 0 To RowCount - 1

                ErrorClearRow(i)

            Next

            '▼全体
            MyForm.MyErrProvider.SetError(Me, "")

            ' The grid-level error record is replaced by a new empty InputErrorInfo rather than
            ' being emptied in place.
            _gridErrorInfo = New InputErrorInfo()
        End Sub

        '/// <summary>
        '/// 行エラークリア
        '/// </summary>
        '/// <param name="rowIndex"></param>
        '/// <remarks></remarks>
        Public Sub ErrorClearRow(ByVal rowIndex As Integer)
            ' Every cell's error is cleared before ClearRowErrorItem handles the row's own error.
            For i As Integer = 0 To ColumnCount - 1

                ErrorClearCell(i, rowIndex)

            Next
            ClearRowErrorItem(Rows(rowIndex))
        End Sub

        '/// <summary>
        '/// 行エラークリア
        '/// </summary>
        '/// <param name="row"></param>
        '/// <remarks></remarks>
        Public Sub ErrorClearRow(ByVal row As DataGridViewRow)

            ErrorClearRow(row.Index)

        End Sub

        '/// <summary>
        '/// セルエラークリア
        '/// </summary>
        '/// <param name="cell"></param>
        '/// <remarks></remarks>
        Public Sub ErrorClearCell(ByVal cell As DataGridViewCell)

            ' Cells with empty ErrorText are skipped, so ClearCellErrorItem runs only for cells
            ' that currently show an error.
            If cell.ErrorText.Length <> 0 Then
                ClearCellErrorItem(cell)
            End If

        End Sub

        '/// <summary>
        '/// セルエラークリア
        '/// </summary>
        '/// <param name="colIndex"></param>
        '/// <param name="rowIndex"></param>
        '/// <remarks></remarks>
        Public Sub ErrorClearCell(ByVal colIndex As Integer, ByVal rowIndex As Integer)
            ErrorClearCell(Item(colIndex, rowIndex))
        End Sub

        '/// <summary>
        '/// セルエラークリア
        '/// </summary>
        '/// <param name="colName"></param>
        '/// <param name="rowIndex"></param>
        '/// <remarks></remarks>
        Public Sub ErrorClearCell(ByVal colName As String, ByVal rowIndex As Integer)
            ErrorClearCell(Item(colName, rowIndex))
        End Sub

#End Region

#Region "行削除"

        '/// <summary>
        '/// カレント行削除
        '/// </summary>
        '/// <param name="isEvent"></param>
        '/// <returns></returns>
        '/// <remarks></remarks>
        Public Function RowRemoveCurrent(ByVal isEvent As Boolean) As Boolean

            ' If the first selected cell is on the new-row placeholder, nothing is deleted. When
            ' the grid has focus, that cell is made current, and any exception from doing so is
            ' swallowed and reported as False.
            If SelectedCells IsNot Nothing AndAlso SelectedCells.Count >= 1 Then
                Dim selCell As DataGridViewCell = SelectedCells(0)
                If Rows(selCell.RowIndex).IsNewRow Then
                    Try
                        If Me.ContainsFocus Then
                            CurrentCell = selCell
                        End If
                    Catch ex As Exception
                        Return False
                    End Try
                    Return False
                End If
            End If

            ' With no current row, nothing is removed; the first editable cell is selected if the
            ' grid is focused, enabled and visible.
            If CurrentRow Is Nothing Then
                If Me.ContainsFocus And Me.Enabled And Me.Visible Then
                    SelectTopCell()
                End If
                Return False
            ElseIf CurrentRow.IsNewRow Then
                Return False
            Else
                ' The caret position is saved before removal so that a cell in the same column can
                ' be reselected afterwards.
                Dim rowIdx As Integer = CurrentCellAddress.Y
                Dim colIdx As Integer = CurrentCellAddress.X

                ' isEditEnd is passed as True so any edit in progress is ended before the row is
                ' removed.
                If Not RowRemoveAt(CurrentRow.Index, True, isEvent) Then
                    Return False
                End If

                ' Reselection follows the removed row's position. Example without the placeholder:
                ' removing the last of 5 rows (rowIdx 4) leaves RowCount 4, so row 3 is selected.
                ' Removing row 2 of 5 selects row 2, which is the former row 3.
                If Me.ContainsFocus And RowCount >= 1 Then
                    If RowCount = 1 Then
                        CurrentCell = Me.Item(colIdx, 0)
                        CurrentCell.Selected = True
                    ElseIf RowCount = rowIdx AndAlso Rows(rowIdx - 1).IsNewRow Then
                        CurrentCell = Me.Item(colIdx, RowCount - 2)
                        CurrentCell.Selected = True
                    ElseIf RowCount = rowIdx AndAlso Not Rows(rowIdx - 1).IsNewRow Then
                        CurrentCell = Me.Item(colIdx, RowCount - 1)
                        CurrentCell.Selected = True
                    Else
                        CurrentCell = Me.Item(colIdx, rowIdx)
                        CurrentCell.Selected = True
                    End If
                End If

                ' A final EndEdit closes any edit that making the new current cell may have begun.
                EndEdit()
                Return True
            End If

        End Function

        '/// <summary>
        '/// 指定行削除
        '/// </summary>
        '/// <param name="index"></param>
        '/// <param name="isEditEnd"></param>
        '/// <param name="isEvent"></param>
        '/// <returns></returns>
        '/// <remarks></remarks>
        Public Function RowRemoveAt(ByVal index As Integer, ByVal isEditEnd As Boolean, ByVal isEvent As Boolean) As Boolean

            ' Out-of-range indices and the placeholder row return False instead of throwing.
            If RowCount <= 0 Then
                Return False
            ElseIf index < 0 OrElse index >= RowCount Then
                Return False
            ElseIf Rows(index).IsNewRow Then
                Return False
            End If

            Try
                If isEditEnd Then
                    ' The flag covers the whole removal, because removing the current row moves
                    ' the current cell. The outer Finally lowers it on every exit, including the
                    ' early Return False paths.
                    _cellEnterForceNoEdit = True
                    If CurrentCell IsNot Nothing AndAlso CurrentCell.IsInEditMode Then
                        Try
                            _escCellEndEditCheck = True
                            EndEdit()
                        Finally
                            _escCellEndEditCheck = False
                        End Try
                    End If
                End If

                ' Saved before removal because Rows(index) changes once the row is gone, and
                ' UserDeletedRow must receive the removed row.
                Dim deleteRow As DataGridViewRow = Rows(index)
                ' The cancel state passes through three stages in order: UserPreDeletingRow
                ' handlers, then RowDeleteMsg (skipped if already cancelled), then
                ' OnUserDeletingRow.
                Dim isCancel As Boolean = False

                ' UserPreDeletingRow is raised only when isEvent is True. Setting Cancel there
                ' skips the RowDeleteMsg call.
                If isEvent Then
                    Dim preArgs As New UserPreDeletingRowEventArgs(deleteRow)
                    preArgs.Cancel = isCancel
                    RaiseEvent UserPreDeletingRow(Me, preArgs)
                    isCancel = preArgs.Cancel
                End If

                If Not isCancel Then
                    ' RowDeleteMsg returning False cancels the removal.
                    isCancel = Not RowDeleteMsg()
                End If

                ' With events on, the combined cancel state goes into OnUserDeletingRow, where
                ' UserDeletingRow handlers see it in Cancel and may flip it either way; the final
                ' Cancel decides. With events off, only the earlier cancel state counts.
                If isEvent Then
                    Dim deletingArgs As New DataGridViewRowCancelEventArgs(deleteRow)
                    deletingArgs.Cancel = isCancel
                    MyBase.OnUserDeletingRow(deletingArgs)
                    If deletingArgs.Cancel Then
                        Return False
                    End If
                ElseIf isCancel Then
                    Return False
                End If

                Rows.RemoveAt(index)

                ' UserDeletedRow receives the saved row object, which is no longer part of the
                ' grid.
                If isEvent Then
                    Dim deletedArgs As New DataGridViewRowEventArgs(deleteRow)
                    MyBase.OnUserDeletedRow(deletedArgs)
                End If
            Finally
                _cellEnterForceNoEdit = False
            End Try

            ' True is returned only after the row has actually been removed.
            Return True

        End Function

#End Region '行削除

#Region "行移動"

        '/// <summary>
        '/// 選択行を1行移動
        '/// </summary>
        '/// <param name="isDown"></param>
        '/// <remarks></remarks>
        Public Sub RowMove(ByVal isDown As Boolean)
            RowMove(isDown, 1)
        End Sub

        '/// <summary>
        '/// 選択行を指定行数移動
        '/// </summary>
        '/// <param name="isDown"></param>
        '/// <param name="moveNum"></param>
        '/// <remarks></remarks>
        Public Sub RowMove(ByVal isDown As Boolean, ByVal moveNum As Integer)

            ' A move needs a positive step, a current row that is not the placeholder and at least
            ' two rows; otherwise nothing happens.
            If moveNum > 0 AndAlso CurrentRow IsNot Nothing AndAlso Not CurrentRow.IsNewRow AndAlso Rows.Count > 1 Then

                ' The scroll position is remembered so that an upward move can restore it
                ' afterwards.
                Dim firstDisplayIndex As Integer = FirstDisplayedScrollingRowIndex

                ' By default only the current row moves. With several selected cells, the rows to
                ' move become the distinct rows of the selected non-placeholder cells, in
                ' ascending order, so the current row itself may not be among them.
                Dim targetRows As New List(Of Integer)
                targetRows.Add(CurrentRow.Index)

                If SelectedCells IsNot Nothing AndAlso SelectedCells.Count > 1 Then
                    targetRows = (From x In SelectedCells.OfType(Of DataGridViewCell)() _
                                  Where Not x.OwningRow.IsNewRow _
                                  Select x.RowIndex Distinct _
                                  Order By RowIndex).ToList()
                End If

                ' lastIndex is the last data row, not counting the placeholder.
                Dim lastIndex As Integer = Rows.Count - 1
                If Rows(Rows.Count - 1).IsNewRow Then
                    lastIndex -= 1
                End If

                ' Upward: the rows are already packed at the top when their count equals the last
                ' target index + 1 (e.g. 0,1,2). maxMove caps the step; for targets {2,5}, maxMove
                ' is 5 + 1 - 2 = 4, which leaves them at rows 0 and 1.
                If Not isDown Then
                    If targetRows.Count = targetRows.Last() + 1 Then
                        Exit Sub
                    End If
                    Dim maxMove As Integer = targetRows.Last() + 1 - targetRows.Count
                    If maxMove < moveNum Then
                        moveNum = maxMove
                    End If
                Else
                    ' Downward: with lastIndex 9 and targets {3,7}, maxMove is 9 - 3 - 1 = 5,
                    ' which leaves them at rows 8 and 9. If the targets already end at lastIndex
                    ' as one packed block, nothing moves.
                    If lastIndex = targetRows.First() + targetRows.Count - 1 Then
                        Exit Sub
                    End If
                    Dim maxMove As Integer = lastIndex - targetRows.First() - (targetRows.Count - 1)
                    If maxMove < moveNum Then
                        moveNum = maxMove
                    End If
                End If

                ' An open edit is ended first so that the edited value moves with its row.
                If CurrentCell IsNot Nothing AndAlso CurrentCell.IsInEditMode Then
                    Try
                        _escCellEndEditCheck = True
                        EndEdit()
                    Finally
                        _escCellEndEditCheck = False
                    End Try
                End If

                Try
                    ' The flag is held during the moves, since each move changes the current row,
                    ' and it is reset in Finally.
                    CellEnterForceNoEdit = True

                    Dim movedRows As New List(Of Integer)

                    ' Upward moves process the targets top-down and downward moves bottom-up, so
                    ' each row lands beside the one moved just before it and never passes a target
                    ' still waiting its turn.
                    For n As Integer = 0 To targetRows.Count - 1

                        Dim isMove As Boolean = True
                        Dim srcIndex As Integer = 0

                        If Not isDown Then
                            srcIndex = targetRows(n)
                            ' A target already packed against the top (its index equals the number
                            ' processed before it) stays where it is, but is still recorded for
                            ' reselection.
                            If n = srcIndex Then
                                isMove = False
                            End If
                        Else
                            srcIndex = targetRows(targetRows.Count - 1 - n)
                            ' The same rule applies at the bottom: the n-th target counted from
                            ' the bottom stays if it already sits at lastIndex - n.
                            If lastIndex - n = srcIndex Then
                                isMove = False
                            End If
                        End If

                        If Not isMove Then
                            movedRows.Add(srcIndex)
                        ElseIf isMove Then

                            If TypeOf DataSource Is BindingSource Then
                                Dim bs As BindingSource = CType(DataSource, BindingSource)

                                If Not isDown Then
                                    ' The first moved row is clamped to row 0. Each later row is
                                    ' kept one below the previously moved row, so the block keeps
                                    ' its internal order without overlapping.
                                    Dim destIndex As Integer = srcIndex - moveNum
                                    If movedRows.Count = 0 Then
                                        If destIndex < 0 Then
                                            destIndex = 0
                                        End If
                                    ElseIf movedRows.Last() >= destIndex Then
                                        destIndex = movedRows.Last() + 1
                                    End If
                                    ' The item is moved within the bound list itself, and the grid
                                    ' follows the list; setting Position makes the moved item
                                    ' current.
                                    Dim moveItem As Object = bs(srcIndex)
                                    bs.RemoveAt(srcIndex)
                                    bs.Insert(destIndex, moveItem)
                                    bs.Position = destIndex
                                Else
                                    ' Insert takes an index in the list after the removal, so the
                                    ' item ends exactly at destIndex. For example, moving 3 down
                                    ' by 2 removes index 3, inserts at 5, and leaves the item at
                                    ' 5.
                                    Dim destIndex As Integer = srcIndex + moveNum
                                    If movedRows.Count = 0 Then
                                        If destIndex > lastIndex Then
                                            destIndex = lastIndex
                                        End If
                                    ElseIf movedRows.Last() <= destIndex Then
                                        ' Each later row going down stops one row above the row
                                        ' moved before it.
                                        destIndex = movedRows.Last() - 1
                                    End If
                                    Dim moveItem As Object = bs(srcIndex)
                                    bs.RemoveAt(srcIndex)
                                    bs.Insert(destIndex, moveItem)
                                    bs.Position = destIndex
                                End If

                                ' After the insert, Position is the moved row's new index, which
                                ' is recorded for reselection.
                                movedRows.Add(bs.Position)
                            Else

                                If Not isDown Then
                                    Dim destIndex As Integer = srcIndex - moveNum
                                    If movedRows.Count = 0 Then
                                        If destIndex < 0 Then
                                            destIndex = 0
                                        End If
                                    ElseIf movedRows.Last() >= destIndex Then
                                        destIndex = movedRows.Last() + 1
                                    End If
                                    ' In an unbound grid, the row object itself is taken out of
                                    ' the collection and reinserted at the target index.
                                    Dim moveRow As DataGridViewRow = Rows(srcIndex)
                                    Rows.RemoveAt(srcIndex)
                                    Rows.Insert(destIndex, moveRow)
                                    ' Making column 0 of the new position current lets
                                    ' CurrentCell.RowIndex report where the row landed.
                                    CurrentCell = Me.Item(0, destIndex)
                                Else
                                    Dim destIndex As Integer = srcIndex + moveNum
                                    If movedRows.Count = 0 Then
                                        If destIndex > lastIndex Then
                                            destIndex = lastIndex
                                        End If
                                    ElseIf movedRows.Last() <= destIndex Then
                                        destIndex = movedRows.Last() - 1
                                    End If
                                    Dim moveRow As DataGridViewRow = Rows(srcIndex)
                                    Rows.RemoveAt(srcIndex)
                                    Rows.Insert(destIndex, moveRow)
                                    CurrentCell = Me.Item(0, destIndex)
                                End If

                                movedRows.Add(CurrentCell.RowIndex)
                            End If

                        End If

                    Next

                    ' After an upward move, if the first displayed row is now lower than before,
                    ' the earlier scroll position is restored.
                    If Not isDown AndAlso firstDisplayIndex < FirstDisplayedScrollingRowIndex Then
                        FirstDisplayedScrollingRowIndex = firstDisplayIndex
                    End If

                    ' The selection is rebuilt to exactly the recorded rows, including targets
                    ' that did not need to move.
                    ClearSelection()

                    For Each rowIndex As Integer In movedRows
                        Rows(rowIndex).Selected = True
                    Next

                Finally
                    CellEnterForceNoEdit = False
                End Try

            End If

        End Sub

        '/// <summary>
        '/// 選択行を先頭/末尾まで移動
        '/// </summary>
        '/// <param name="isDown"></param>
        '/// <remarks></remarks>
        Public Sub RowMoveMost(ByVal isDown As Boolean)
            ' Integer.MaxValue is clamped to maxMove before any index arithmetic, so srcIndex -
            ' moveNum cannot overflow, and the block travels as far as it can go.
            RowMove(isDown, Integer.MaxValue)
        End Sub

#End Region '行移動

#Region "チェックボックス一括設定"

        '/// <summary>
        '/// チェックボックス列の全行に値を設定
        '/// </summary>
        '/// <param name="cName"></param>
        '/// <param name="value"></param>
        '/// <remarks></remarks>
        Public Sub CheckBoxCellSelect(ByVal cName As String, ByVal value As Boolean)
            ' The named column must be a checkbox column, otherwise CType raises
            ' InvalidCastException.
            CheckBoxCellSelect(CType(Columns(cName), DataGridViewCheckBoxColumn), value)
        End Sub

        '/// <summary>
        '/// チェックボックス列の全行に値を設定
        '/// </summary>
        '/// <param name="cIndex"></param>
        '/// <param name="value"></param>
        '/// <remarks></remarks>
        Public Sub CheckBoxCellSelect(ByVal cIndex As Integer, ByVal value As Boolean)
            ' The same cast rule applies when the column is looked up by index.
            CheckBoxCellSelect(CType(Columns(cIndex), DataGridViewCheckBoxColumn), value)
        End Sub

        '/// <summary>
        '/// チェックボックス列の全行に値を設定
        '/// </summary>
        '/// <param name="column"></param>
        '/// <param name="value"></param>
        '/// <remarks></remarks>
        Public Sub CheckBoxCellSelect(ByVal column As DataGridViewCheckBoxColumn, ByVal value As Boolean)

            ' An empty grid is left untouched. TrueValue and FalseValue are read from the cell in
            ' row 0, so that cell's settings decide what is written to every row.
            If Rows.Count > 0 Then

                Dim setValue As Object = Nothing

                If value Then
                    setValue = CType(Me.Item(column.Index, 0), DataGridViewCheckBoxCell).TrueValue
                Else
                    setValue = CType(Me.Item(column.Index, 0), DataGridViewCheckBoxCell).FalseValue
                End If

                ' The loop covers every entry in Rows, including the placeholder row when one is
                ' present.
                For i As Integer = 0 To Rows.Count - 1
                    Me.Item(column.Index, i).Value = setValue
                Next

                ' Refresh forces an immediate repaint of the new values.
                Me.Refresh()

            End If

        End Sub

#End Region 'チェックボックス一括設定

#Region "セル移動"

        '/// <summary>
        '/// カレントセルが編集可能か
        '/// </summary>
        '/// <returns></returns>
        '/// <remarks></remarks>
        Public Function IsCellEdit() As Boolean
            ' CurrentCellAddress is (-1, -1) when there is no current cell, and the index overload
            ' turns that into False.
            Dim cellAddress As Point = CurrentCellAddress
            Return IsCellEdit(cellAddress.X, cellAddress.Y)
        End Function

        '/// <summary>
        '/// セルが編集可能か
        '/// </summary>
        '/// <param name="colName"></param>
        '/// <param name="rowIndex"></param>
        '/// <returns></returns>
        '/// <remarks></remarks>
        Public Function IsCellEdit(ByVal colName As String, ByVal rowIndex As Integer) As Boolean
            Return IsCellEdit(Me.Item(colName, rowIndex).ColumnIndex, rowIndex)
        End Function

        '/// <summary>
        '/// セルが編集可能か
        '/// </summary>
        '/// <param name="colIndex"></param>
        '/// <param name="rowIndex"></param>
        '/// <returns></returns>
        '/// <remarks></remarks>
        Public Function IsCellEdit(ByVal colIndex As Integer, ByVal rowIndex As Integer) As Boolean

            ' The checks run in this order: negative indices, whole-grid ReadOnly, cell Visible,
            ' then cell ReadOnly. Cell ReadOnly already includes row and column ReadOnly.
            If colIndex < 0 OrElse rowIndex < 0 Then
                Return False
            ElseIf Me.ReadOnly Then
                Return False
            ElseIf Not Me.Item(colIndex, rowIndex).Visible Then
                Return False
            ElseIf Me.Item(colIndex, rowIndex).ReadOnly Then
                Return False
            End If

            Return True

        End Function

        '/// <summary>
        '/// 次のセルへ移動
        '/// </summary>
        '/// <returns></returns>
        '/// <remarks></remarks>
        Public Function SelectNextCell() As Boolean
            Dim cellAddress As Point = CurrentCellAddress
            Return SelectNextCell(cellAddress.X, cellAddress.Y)
        End Function

        '/// <summary>
        '/// 次のセルへ移動
        '/// </summary>
        '/// <param name="colName"></param>
        '/// <param name="rowIndex"></param>
        '/// <returns></returns>
        '/// <remarks></remarks>
        Public Function SelectNextCell(ByVal colName As String, ByVal rowIndex As Integer) As Boolean
            Return SelectNextCell(Me.Item(colName, rowIndex).ColumnIndex, rowIndex)
        End Function

        '/// <summary>
        '/// 次のセルへ移動
        '/// </summary>
        '/// <param name="colIndex"></param>
        '/// <param name="rowIndex"></param>
        '/// <returns></returns>
        '/// <remarks></remarks>
        Public Function SelectNextCell(ByVal colIndex As Integer, ByVal rowIndex As Integer) As Boolean

            Dim result As Boolean = False

            ' _cellMoveMode chooses the rule. GridDefault steps straight down in the same column,
            ' NoMove never moves, and any other mode is passed to MySelectNextCell.
            Select Case _cellMoveMode
                Case CellMoveModeType.GridDefault
                    ' RowCount includes the placeholder. With RowCount 5, row 3 moves to row 4,
                    ' and a call from row 4 returns False.
                    If rowIndex >= RowCount - 1 Then
                        result = False
                    Else
                        CurrentCell = Me.Item(colIndex, rowIndex + 1)
                        result = True
                    End If
                Case CellMoveModeType.NoMove
                    result = False
                Case Else
                    result = MySelectNextCell(colIndex, rowIndex, _cellMoveMode)
            End Select

            Return result

        End Function

        '/// <summary>
        '/// 前のセルへ移動
        '/// </summary>
        '/// <returns></returns>
        '/// <remarks></remarks>
        Public Function SelectBackCell() As Boolean
            Dim cellAddress As Point = CurrentCellAddress
            Return SelectBackCell(cellAddress.X, cellAddress.Y)
        End Function

        '/// <summary>
        '/// 前のセルへ移動
        '/// </summary>
        '/// <param name="colName"></param>
        '/// <param name="rowIndex"></param>
        '/// <returns></returns>
        '/// <remarks></remarks>
        Public Function SelectBackCell(ByVal colName As String, ByVal rowIndex As Integer) As Boolean
            Return SelectBackCell(Me.Item(colName, rowIndex).ColumnIndex, rowIndex)
        End Function

        '/// <summary>
        '/// 前のセルへ移動
        '/// </summary>
        '/// <param name="colIndex"></param>
        '/// <param name="rowIndex"></param>
        '/// <returns></returns>
        '/// <remarks></remarks>
        Public Function SelectBackCell(ByVal colIndex As Integer, ByVal rowIndex As Integer) As Boolean

            Dim result As Boolean = False

            Select Case _cellMoveMode
                ' GridDefault steps up one row in the same column and returns False from row 0.
                Case CellMoveModeType.GridDefault
                    If rowIndex <= 0 Then
                        result = False
                    Else
                        CurrentCell = Me.Item(colIndex, rowIndex - 1)
                        result = True
                    End If
                Case CellMoveModeType.NoMove
                    result = False
                Case Else
                    result = MySelectBackCell(colIndex, rowIndex, _cellMoveMode)
            End Select

            Return result

        End Function

        '/// <summary>
        '/// 先頭の編集可能セルを選択
        '/// </summary>
        '/// <returns></returns>
        '/// <remarks></remarks>
        Public Function SelectTopCell() As Boolean
            ' The cell is selected but not made current.
            Return SelectTopCell(False)
        End Function

        '/// <summary>
        '/// 先頭の編集可能セルを選択
        '/// </summary>
        '/// <param name="withCurrentCell"></param>
        '/// <returns></returns>
        '/// <remarks></remarks>
        Public Function SelectTopCell(ByVal withCurrentCell As Boolean) As Boolean

            Try
                ' Rows are scanned top-down and, within each visible row, columns left to right by
                ' index rather than display order, stopping at the first visible editable cell.
                If Me.Enabled AndAlso RowCount >= 1 Then
                    For r As Integer = 0 To RowCount - 1
                        If Rows(r).Visible Then
                            For c As Integer = 0 To Columns.Count - 1
                                If Columns(c).Visible AndAlso IsCellEdit(c, r) Then
                                    ' The cell becomes current only when requested and row 0 is
                                    ' not the placeholder; otherwise it is only selected.
                                    If withCurrentCell And RowCount >= 1 And Not Rows(0).IsNewRow Then
                                        CurrentCell = Me.Item(c, r)
                                    End If
                                    ClearSelection()
                                    Me.Item(c, r).Selected = True
                                    Return True
                                End If
                            Next
                        End If
                    Next
                End If

                ' True is also returned when the grid is disabled or empty or has no editable
                ' cell. False comes only from an exception during selection.
                Return True

            Catch ex As Exception
                Return False
            End Try

        End Function

#End Region 'セル移動

#Region "エラーチェック"

        '/// <summary>
        '/// 全体エラーチェック
        '/// </summary>
        '/// <returns></returns>
        '/// <remarks></remarks>
        Public Function ErrorCheckAll() As Boolean

            ' Both clean-up calls run before any early return, so they happen even when checking
            ' is then skipped.
            ClearAllErrorItem()
            ExcuteDeleteEmptyRows()

            ' Checking is skipped with a True result when the mode is NoCheck. It is also skipped
            ' when the grid is hidden, disabled or read-only, unless the matching _isErrorCheckFor
            ' flag asks for a check anyway.
            If _runErrorCheck = RunErrorCheckType.NoCheck Then
                Return True
            ElseIf Not Me.Visible AndAlso Not _isErrorCheckForHide Then
                Return True
            ElseIf Not Me.Enabled AndAlso Not _isErrorCheckForDisabled Then
                Return True
            ElseIf Me.ReadOnly AndAlso Not _isErrorCheckForReadOnly Then
                Return True
            End If

            ' Cancelling GridBeginErrorChecking skips all remaining checks and counts as passing.
            Dim beginCheckingArgs As New GridBeginErrorCheckingEventArgs()
            RaiseEvent GridBeginErrorChecking(Me, beginCheckingArgs)
            If beginCheckingArgs.Cancel Then
                Return True
            End If

            ' MyErrorCheckGridBegin returning False fails the whole check before any cell is
            ' examined.
            If Not MyErrorCheckGridBegin() Then
                Return False
            End If

            Dim beginCheckedArgs As New GridBeginErrorCheckedEventArgs()
            RaiseEvent GridBeginErrorChecked(Me, beginCheckedArgs)
            ' Messages added by GridBeginErrorChecked handlers become grid-level errors and stop
            ' the check.
            If beginCheckedArgs.ErrorMessage.Count > 0 Then
                SetGridErrorItem(beginCheckedArgs.ErrorMessage)
                Return False
            End If

            Dim cellErrorCount As Long = 0
            Dim rowErrorCount As Long = 0

            ' Every visible row that is not the placeholder is checked. All of its visible cells
            ' are checked even after one fails, so every bad cell gets its mark, and the row check
            ' runs only when all its cells passed.
            For r As Integer = 0 To RowCount - 1
                If Not Rows(r).IsNewRow AndAlso Rows(r).Visible Then
                    Dim isCellError As Boolean = False
                    For c As Integer = 0 To Columns.Count - 1
                        If Columns(c).Visible AndAlso Not ErrorCheckCell(c, r) Then
                            cellErrorCount += 1
                            isCellError = True
                        End If
                    Next
                    If Not isCellError AndAlso Not ErrorCheckRow(r) Then
                        rowErrorCount += 1
                    End If
                End If
            Next

            ' Any cell or row error stops the check here, before the end-stage events.
            If cellErrorCount + rowErrorCount > 0 Then
                Return False
            End If

            Dim endCheckingArgs As New GridEndErrorCheckingEventArgs()
            RaiseEvent GridEndErrorChecking(Me, endCheckingArgs)
            ' Cancelling GridEndErrorChecking returns True even though the end hook has not run.
            If endCheckingArgs.Cancel Then
                Return True
            End If

            If Not MyErrorCheckGridEnd() Then
                Return False
            End If

            Dim endCheckedArgs As New GridEndErrorCheckedEventArgs()
            RaiseEvent GridEndErrorChecked(Me, endCheckedArgs)
            ' Unlike the begin stage, messages from GridEndErrorChecked do not return at once; the
            ' final result is taken from IsErrorAll.
            If endCheckedArgs.ErrorMessage.Count > 0 Then
                SetGridErrorItem(endCheckedArgs.ErrorMessage)
            End If

            If IsErrorAll Then
                Return False
            Else
                Return True
            End If

        End Function

        '/// <summary>
        '/// セルエラーチェック
        '/// </summary>
        '/// <param name="col"></param>
        '/// <param name="row"></param>
        '/// <returns></returns>
        '/// <remarks></remarks>
        Public Function ErrorCheckCell(ByVal col As Integer, ByVal row As Integer) As Boolean
            ' The value stored in the cell is checked, with isUserInput False.
            Return ErrorCheckCell(col, row, Me.Item(col, row).Value, False)
        End Function

        '/// <summary>
        '/// セルエラーチェック
        '/// </summary>
        '/// <param name="col"></param>
        '/// <param name="row"></param>
        '/// <param name="isUserInput"></param>
        '/// <returns></returns>
        '/// <remarks></remarks>
        Public Function ErrorCheckCell(ByVal col As Integer, ByVal row As Integer, ByVal isUserInput As Boolean) As Boolean
            Return ErrorCheckCell(col, row, Me.Item(col, row).Value, isUserInput)
        End Function

        '/// <summary>
        '/// セルエラーチェック
        '/// </summary>
        '/// <param name="col"></param>
        '/// <param name="row"></param>
        '/// <param name="editValue"></param>
        '/// <returns></returns>
        '/// <remarks></remarks>
        Public Function ErrorCheckCell(ByVal col As Integer, ByVal row As Integer, ByVal editValue As Object) As Boolean
            ' editValue lets a caller check a value other than the one stored in the cell.
            Return ErrorCheckCell(col, row, editValue, False)
        End Function

        '/// <summary>
        '/// セルエラーチェック
        '/// </summary>
        '/// <param name="col"></param>
        '/// <param name="row"></param>
        '/// <param name="editValue"></param>
        '/// <param name="isUserInput"></param>
        '/// <returns></returns>
        '/// <remarks></remarks>
        Public Function ErrorCheckCell(ByVal col As Integer, ByVal row As Integer, ByVal editValue As Object, ByVal isUserInput As Boolean) As Boolean

            ' The cell's previous error is cleared first, so a cell that is skipped or passes ends
            ' up without an error mark.
            ClearCellErrorItem(Me.Item(col, row))

            ' Cells that are not editable pass, unless _isErrorCheckForCellEdit asks for them to
            ' be checked as well.
            If Not IsCellEdit(col, row) AndAlso Not _isErrorCheckForCellEdit Then
                Return True
            End If

            Dim checkingArgs As New CellErrorCheckingEventArgs(Me.Item(col, row), Me, isUserInput)
            RaiseEvent CellErrorChecking(Me, checkingArgs)
            ' A Cancel from CellErrorChecking means the cell passes, not that it fails.
            If checkingArgs.Cancel Then
                Return True
            End If

            ' MyErrorCheckCell receives editValue and isUserInput. A False result ends the check
            ' without raising CellErrorChecked.
            If Not MyErrorCheckCell(col, row, editValue, isUserInput) Then
                Return False
            End If

            Dim checkedArgs As New CellErrorCheckedEventArgs(Me.Item(col, row), Me, isUserInput)
            RaiseEvent CellErrorChecked(Me, checkedArgs)
            ' Messages from CellErrorChecked handlers are attached to the cell, and the cell
            ' fails.
            If checkedArgs.ErrorMessage.Count > 0 Then
                SetCellErrorItem(Me.Item(col, row), checkedArgs.ErrorMessage)
                Return False
            End If

            ' ExcuteCellLinkTextToCombo runs only after the cell has passed, and only for checks
            ' not started by user input.
            If Not isUserInput Then
                ExcuteCellLinkTextToCombo(Me.Item(col, row), isUserInput)
            End If

            Return True

        End Function

        '/// <summary>
        '/// 行エラーチェック
        '/// </summary>
        '/// <param name="row"></param>
        '/// <returns></returns>
        '/// <remarks></remarks>
        Public Function ErrorCheckRow(ByVal row As Integer) As Boolean

            Dim targetRow As DataGridViewRow = Rows(row)

            ' The row's previous error is cleared first. Both events are then raised in turn, and
            ' only the messages collected by RowErrorChecked handlers decide the result.
            ClearRowErrorItem(targetRow)

            Dim checkingArgs As New RowErrorCheckingEventArgs(targetRow, Me)
            RaiseEvent RowErrorChecking(Me, checkingArgs)

            Dim checkedArgs As New RowErrorCheckedEventArgs(targetRow, Me)
            RaiseEvent RowErrorChecked(Me, checkedArgs)

            If checkedArgs.ErrorMessage.Count > 0 Then
                SetRowErrorItem(targetRow, checkedArgs.ErrorMessage)
                Return False
            End If

            Return True

        End Function

#End Region 'エラーチェック

#Region "エラー設定用メソッド"

        '/// <summary>
        '/// セルエラー設定
        '/// </summary>
        '/// <param name="cell"></param>
        '/// <param name="errMsg"></param>
        '/// <remarks></remarks>
        Public Sub SetCellErrorItem(ByVal cell As DataGridViewCell, ByVal errMsg As String)
            ' A single message is wrapped in a list and passed to the list overload.
            Dim errMsgList As New List(Of String)
            errMsgList.Add(errMsg)
            SetCellErrorItem(cell, errMsgList)
        End Sub

        '/// <summary>
        '/// セルエラー設定
        '/// </summary>
        '/// <param name="cell"></param>
        '/// <param name="errMsgList"></param>
        '/// <remarks></remarks>
        Public Sub SetCellErrorItem(ByVal cell As DataGridViewCell, ByVal errMsgList As List(Of String))

            ' Errors accumulate per cell: an existing InputErrorInfo is reused, so later calls add
            ' messages rather than replacing earlier ones.
            If Not _cellErrorInfoList.ContainsKey(cell) Then
                _cellErrorInfoList.Add(cell, New InputErrorInfo())
            End If

            Dim errInfo As InputErrorInfo = _cellErrorInfoList.Item(cell)

            For Each errMsg As String In errMsgList
                errInfo.AddError(errMsg)
            Next

            ' The text returned by errInfo(vbCrLf) becomes the cell's ErrorText after each
            ' two-character \n sequence is replaced by a real line break, so a message "a\nb"
            ' appears on two lines.
            cell.ErrorText = errInfo(vbCrLf).Replace("\n", vbCrLf)

        End Sub

        '/// <summary>
        '/// 行エラー設定
        '/// </summary>
        '/// <param name="row"></param>
        '/// <param name="errMsg"></param>
        '/// <remarks></remarks>
        Public Sub SetRowErrorItem(ByVal row As DataGridViewRow, ByVal errMsg As String)
            ' A single message is wrapped in a list and passed to the list overload of
            ' SetRowErrorItem.
            Dim errMsgList As New List(Of String)
            errMsgList.Add(errMsg)
            SetRowErrorItem(row, errMsgList)
        End Sub

#End Region 'エラー設定用メソッド

    End Class

End Namespace

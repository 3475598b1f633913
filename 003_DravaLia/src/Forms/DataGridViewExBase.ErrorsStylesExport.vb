' Adds error display, linked text/combo columns, checkbox-state queries, background styling, CSV
' export, empty-row deletion, a change-tracking snapshot and Enter/Tab/Delete key handling to the
' extended grid. Error messages accumulate per row in _rowErrorInfoList and for the whole grid in
' _gridErrorInfo, and each call re-renders the full list into the row's ErrorText or the form's
' error provider. An export first runs the empty-grid check, then obtains a file name from a
' delegate, which is either a fixed name or the save dialog. The dialog remembers the last chosen
' path in an XML settings file, keyed by form and control name. Key handling validates the current
' edit through DoCheckUserEdit before it moves to the next or previous cell, and it honours
' MaxEditRows and the new-row placeholder.
Imports DravaLia.Intfs
Imports DravaLia.Utility
Imports DravaLia.Errors
Imports DravaLia.Exceptions
Imports System.IO
Imports DravaLia.IO
Imports DravaLia.EnumType

Namespace Forms
  Partial Public Class DataGridViewExBase
    Inherits DataGridView
    Implements IControlClear
    Implements IUserModified

#Region "行ごとの拡張エラー情報に纏わる処理"

    ''' <summary>
    ''' Appends the messages to the row's accumulated InputErrorInfo, which is created on first use,
    ''' so repeated calls add to earlier messages rather than replacing them. Every call then
    ''' rewrites ErrorText from the whole accumulated list.
    ''' </summary>
    Public Sub SetRowErrorItem(ByVal row As DataGridViewRow, _
                               ByVal errMsgList As List(Of String))

      ' The dictionary is keyed by the DataGridViewRow instance itself, so each row object owns
      ' exactly one InputErrorInfo.
      If _rowErrorInfoList.ContainsKey(row) = False Then
        _rowErrorInfoList.Add(row, New InputErrorInfo)
      End If

      Dim rowErr As InputErrorInfo = _rowErrorInfoList(row)

      For Each errMsg In errMsgList
        rowErr.AddError(errMsg)
      Next

      ' VB does not interpret backslash escapes, so "\r\n" is passed as four literal characters.
      ' The Replace calls turn each literal "\r\n", then each remaining "\n", into a CRLF line break.
      row.ErrorText = rowErr.ToString("\r\n").Replace("\r\n", vbCrLf).Replace("\n", vbCrLf)

    End Sub

#End Region

#Region "コントロールの拡張エラーに纏わる処理"

    ''' <summary>
    ''' Wraps a single message in a one-item list so that both overloads share the
    ''' accumulate-and-display path.
    ''' </summary>
    Public Sub SetGridErrorItem(ByVal errMsg As String)

      Dim errList As New List(Of String)
      errList.Add(errMsg)
      SetGridErrorItem(errList)

    End Sub

    ''' <summary>
    ''' Messages only accumulate in _gridErrorInfo; nothing in this method removes earlier ones.
    ''' </summary>
    Public Sub SetGridErrorItem(ByVal errMsgList As List(Of String))

      For Each errMsg In errMsgList
        '入力値エラー設定
        _gridErrorInfo.AddError(errMsg)
      Next

      ' The provider text is reset on every call to the full accumulated list, joined with CRLF,
      ' so the newest message appears below all earlier ones.
      MyForm.MyErrProvider.SetError(Me, _gridErrorInfo.ToString(vbCrLf), _errorProviderSetting)

    End Sub

#End Region

#Region "コンボボックスリンクセル処理"

    ''' <summary>
    ''' Runs the link for whatever cell is current; the other overloads resolve a cell by column
    ''' name or column index plus row index.
    ''' </summary>
    Public Function ExcuteCellLinkTextToCombo(ByVal isUserInput As Boolean) As Boolean
      Return ExcuteCellLinkTextToCombo(Me.CurrentCell, isUserInput)
    End Function

    Public Function ExcuteCellLinkTextToCombo(ByVal cname As String, _
                                              ByVal rindex As Integer, _
                                              ByVal isUserInput As Boolean) As Boolean
      Return ExcuteCellLinkTextToCombo(Me(cname, rindex), isUserInput)
    End Function

    Public Function ExcuteCellLinkTextToCombo(ByVal cindex As Integer, _
                                              ByVal rindex As Integer, _
                                              ByVal isUserInput As Boolean) As Boolean

      Return ExcuteCellLinkTextToCombo(Me(cindex, rindex), isUserInput)
    End Function

    ''' <summary>
    ''' テキストボックス型をコンボボックス型に連動
    ''' </summary>
    ''' <param name="cell">DataGridViewCell</param>
    ''' <returns>結果　true:成功,false:失敗</returns>
    Public Function ExcuteCellLinkTextToCombo(ByVal cell As DataGridViewCell, _
                                              ByVal isUserInput As Boolean) As Boolean

      ' Dispatches on the column type. A text column pushes its value into its linked combo
      ' column, and a combo column pushes its value into its linked text column. Any other column
      ' type returns False.
      If TypeOf Me.Columns(cell.ColumnIndex) Is DataGridViewColumn.DataGridViewTextBoxColumnExBase Then
        Dim column As DataGridViewColumn.DataGridViewTextBoxColumnExBase = Me.Columns(cell.ColumnIndex)

        ' An empty LinkComboColumnName means the column has no link, and that counts as success.
        If column.LinkComboColumnName.Length = 0 Then
          Return True
        End If

        Dim linkColumn As DataGridViewColumn.DataGridViewComboBoxColumnExBase = Me.Columns(column.LinkComboColumnName)

        ' Without a data source the text cannot be checked as a key, so the link fails and the
        ' combo cell is left unchanged.
        If linkColumn.DataSource Is Nothing Then
          Return False
        End If

        ' Clearing the text cell clears the linked combo cell in the same row, and this counts as
        ' success.
        If cell.Value Is Nothing Then
            Me(column.LinkComboColumnName, cell.RowIndex).Value = Nothing
            Return True

        ElseIf Me(column.LinkComboColumnName, cell.RowIndex).Value IsNot Nothing AndAlso cell.Value.Equals(Me(column.LinkComboColumnName, cell.RowIndex).Value) = True Then
          ' The combo cell already holds the same value, so nothing is written.
          Return True

        ElseIf SharedReflection.IsListKey(linkColumn.DataSource, linkColumn.ValueMember, cell.Value) Then
          ' The text is a key in the combo's data source under ValueMember, so it is copied
          ' unchanged; for example, text "A01" with a list item whose ValueMember is "A01" sets
          ' the combo to "A01" and returns True.
          Me(column.LinkComboColumnName, cell.RowIndex).Value = cell.Value
          ' Only user input clears the linked cell's error; bulk refreshes pass False and leave
          ' existing errors in place.
          If isUserInput Then
            ClearCellErrorItem(Me(column.LinkComboColumnName, cell.RowIndex))
          End If

          Return True
        Else
          ' An unknown key blanks the combo cell and returns False, so the caller can flag the
          ' text cell as invalid.
          Me(column.LinkComboColumnName, cell.RowIndex).Value = Nothing
          Return False
        End If

      ElseIf TypeOf Me.Columns(cell.ColumnIndex) Is DataGridViewColumn.DataGridViewComboBoxColumnExBase Then
        Dim column As DataGridViewColumn.DataGridViewComboBoxColumnExBase = Me.Columns(cell.ColumnIndex)

        ' As on the text side, an empty link name means the column has no link.
        If column.LinkTextColumnName.Length = 0 Then
          Return True
        End If

        Dim linkColumn As DataGridViewColumn.DataGridViewTextBoxColumnExBase = Me.Columns(column.LinkTextColumnName)

        ' The combo value is converted to String. An empty, missing or DBNull value returns False
        ' and leaves the text cell untouched.
        If cell.Value Is Nothing OrElse Convert.ToString(cell.Value).Length = 0 Then
          Return False

        ElseIf cell.Value.Equals(Me(column.LinkTextColumnName, cell.RowIndex).Value) = True Then
          Return True

        Else
          ' The combo value is copied verbatim into the text cell, with no lookup against any
          ' list.
          Me(column.LinkTextColumnName, cell.RowIndex).Value = cell.Value
          If isUserInput Then
            ClearCellErrorItem(Me(column.LinkTextColumnName, cell.RowIndex))
          End If
          Return True
        End If

      Else
        ' Columns that are neither the extended text type nor the extended combo type take part in
        ' no linking.
        Return False
      End If

    End Function

    ''' <summary>
    ''' Re-links one column for every existing row, skipping the new-row placeholder, and passes
    ''' isUserInput False so no cell errors are cleared.
    ''' </summary>
    Public Sub ExcuteCellLinkTextToCombo(ByVal cname As String)
      Dim rIndex As Integer
      For rIndex = 0 To Me.RowCount - 1
        If Me.Rows(rIndex).IsNewRow = False Then
          ExcuteCellLinkTextToCombo(Me(cname, rIndex), False)
        End If
      Next
    End Sub

    Public Sub ExcuteCellLinkTextToCombo(ByVal cindex As Integer)
      Dim rIndex As Integer
      For rIndex = 0 To Me.RowCount - 1
        If Me.Rows(rIndex).IsNewRow = False Then
          ExcuteCellLinkTextToCombo(Me(cindex, rIndex), False)
        End If
      Next
    End Sub

    ''' <summary>
    ''' Re-links every column that implements IGridItemLink with both IsAutoLink and
    ''' IsMustLinkExcute set; the other columns are skipped.
    ''' </summary>
    Public Sub ExcuteCellLinkTextToComboRefresh()
      Dim cIndex As Integer
      For cIndex = 0 To Me.Columns.Count - 1
        If TypeOf Me.Columns(cIndex) Is IGridItemLink Then
          Dim linkGrid As IGridItemLink = Me.Columns(cIndex)
          If linkGrid.IsAutoLink AndAlso linkGrid.IsMustLinkExcute Then
            ExcuteCellLinkTextToCombo(cIndex)
          End If
        End If
      Next
    End Sub

#End Region

#Region "行選択状態"

    ''' <summary>
    ''' チェックデータインデックス取得
    ''' </summary>
    ''' <param name="colIndex">拡張チェックボックス用の列</param>
    ''' <returns>チェックされている行インデックスリスト</returns>
    Public Function GetCheckedRowIndexs(ByVal colIndex As Integer) As List(Of Integer)

      ' Each of the four public wrappers funnels into MyGetCheckedRowIndexs; a name overload
      ' resolves the column's Index first.
      Return MyGetCheckedRowIndexs(True, colIndex)

    End Function

    Public Function GetCheckedRowIndexs(ByVal colName As String) As List(Of Integer)

      Return MyGetCheckedRowIndexs(True, Me.Columns(colName).Index)

    End Function

    ''' <summary>
    ''' チェックを外したデータインデックス取得
    ''' </summary>
    ''' <param name="colIndex">拡張チェックボックス用の列</param>
    ''' <returns>チェックが外れている行インデックスリスト</returns>
    Public Function GetUnCheckedRowIndexs(ByVal colIndex As Integer) As List(Of Integer)

      Return MyGetCheckedRowIndexs(False, colIndex)

    End Function

    Public Function GetUnCheckedRowIndexs(ByVal colName As String) As List(Of Integer)

      Return MyGetCheckedRowIndexs(False, Me.Columns(colName).Index)

    End Function

    ''' <summary>
    ''' Collects the indexes of non-new rows whose FormattedValue, read as Boolean, equals checked;
    ''' for example, rows holding True, False and True with checked True give [0, 2].
    ''' </summary>
    Private Function MyGetCheckedRowIndexs(ByVal checked As Boolean, ByVal colIndex As Integer) As List(Of Integer)

      Dim result As New List(Of Integer)
      ' This early return comes before the column-type check, so on an empty grid any column index
      ' yields an empty list instead of an exception.
      If Me.RowCount <= 0 Then
        '全てのレコードを削除されていた場合は選択状態はないものとする
        Return result
      End If

      ' Any column other than the extended checkbox type is rejected with BaseException.
      If TypeOf Me.Columns(colIndex) Is DataGridViewColumn.DataGridViewCheckBoxColumnExBase = False Then
        Throw New BaseException("チェック状態の行取得でセルタイプが拡張チェックボックス以外が引き渡されました。", False)
      End If

      Dim column As DataGridViewColumn.DataGridViewCheckBoxColumnExBase = Me.Columns(colIndex)

      For index As Integer = 0 To Me.Rows.Count - 1
        If Me.Rows(index).IsNewRow = False AndAlso checked = DirectCast(Me(colIndex, index).FormattedValue, Boolean) Then
          result.Add(index)
        End If
      Next

      Return result

    End Function

#End Region

#Region "書式設定"

    ''' <summary>
    ''' Applies the default style to each column in turn, using the read-only rule in the column
    ''' overload.
    ''' </summary>
    Public Sub SetMyDefaultCellStyle()
      For cIndex As Integer = 0 To Me.Columns.Count - 1
        SetMyDefaultCellStyle(cIndex)
      Next
    End Sub

    Public Sub SetMyDefaultCellStyle(ByVal cname As String)
      SetMyDefaultCellStyle(Me.Columns(cname))
    End Sub

    Public Sub SetMyDefaultCellStyle(ByVal cindex As Integer)
      SetMyDefaultCellStyle(Me.Columns(cindex))
    End Sub

    ''' <summary>
    ''' Does nothing unless _useMyDefaultCellStyle is set. ReadOnly is read at call time, so the
    ''' method must be called again after a column's ReadOnly flag changes. Only the five color and
    ''' font properties are copied; format and alignment are kept.
    ''' </summary>
    Public Sub SetMyDefaultCellStyle(ByVal column As System.Windows.Forms.DataGridViewColumn)
      If _useMyDefaultCellStyle = True Then
        Dim cellStyle As DataGridViewCellStyleExBase = _myDefaultCellStyleNormal
        If column.ReadOnly = True Then
          cellStyle = _myDefaultCellStyleReadOnly
        End If
        With column.DefaultCellStyle
          .BackColor = cellStyle.BackColor
          .Font = cellStyle.Font
          .ForeColor = cellStyle.ForeColor
          .SelectionBackColor = cellStyle.SelectionBackColor
          .SelectionForeColor = cellStyle.SelectionForeColor
        End With
      End If
    End Sub

    ''' <summary>
    ''' A row index outside 0..Rows.Count-1 is ignored silently; otherwise SetCellBackColor is
    ''' applied to each cell in the row.
    ''' </summary>
    Public Sub SetRowStyleDefaultBackColor(ByVal row As Integer)
      If row < 0 OrElse row >= Me.Rows.Count Then
        Exit Sub
      End If

      For cIndex As Integer = 0 To Me.ColumnCount - 1
        SetCellBackColor(Me(cIndex, row))
      Next

    End Sub

    Public Sub SetRowStyleBackColor(ByVal row As Integer, ByVal bkColor As Color)
      If row < 0 OrElse row >= Me.Rows.Count Then
        Exit Sub
      End If

      For cIndex As Integer = 0 To Me.ColumnCount - 1
        ' This sets the cell-level Style, which takes precedence over the row and column styles
        ' for that cell.
        Me(cIndex, row).Style.BackColor = bkColor
      Next

    End Sub

    ''' <summary>
    ''' Shifts each RGB channel by value and clamps it to 0..255. For example, (250,100,10) with +20
    ''' gives (255,120,30), and with -20 gives (230,80,0). Columns whose inherited back color is
    ''' pure white receive bkColor unchanged; all other columns receive the shifted color.
    ''' </summary>
    Public Sub SetRowStyleBackColor(ByVal row As Integer, ByVal bkColor As Color, ByVal value As Integer)
      If row < 0 OrElse row >= Me.Rows.Count Then
        Exit Sub
      End If

      Dim r, g, b As Integer

      r = bkColor.R + value
      g = bkColor.G + value
      b = bkColor.B + value

      If r < 0 Then r = 0
      If r > 255 Then r = 255
      If g < 0 Then g = 0
      If g > 255 Then g = 255
      If b < 0 Then b = 0
      If b > 255 Then b = 255

      ' FromArgb with three components produces an opaque color, whatever the alpha of bkColor.
      Dim addColor As Color = Color.FromArgb(r, g, b)

      For cIndex As Integer = 0 To Me.ColumnCount - 1
        Dim cell As DataGridViewCell = Me(cIndex, row)
        With Me.Columns(cIndex).InheritedStyle.BackColor
          ' The components are compared one by one because Color equality also compares the
          ' named-color state, so Color.White would not equal an ARGB-built white.
          If .A = Color.White.A AndAlso .R = Color.White.R AndAlso .G = Color.White.G AndAlso .B = Color.White.B Then
            cell.Style.BackColor = bkColor
          Else
            cell.Style.BackColor = addColor
          End If
        End With
      Next

    End Sub

#End Region

#Region "出力"

    ''' <summary>CSVファイル出力</summary>
    ''' <param name="isErrorEmptyRow">エラー空行の出力有無</param>
    ''' <returns>処理結果</returns>
    Public Function ExportDialogToCsv(ByVal isErrorEmptyRow As Boolean) As Boolean
      ' The dialog is passed as a lambda, so it is shown only after the empty-grid check passes.
      Return ExportToCsv(isErrorEmptyRow, Function() ShowSaveDialog(GridDataExportTypeList.Csv, Nothing))
    End Function

    ''' <summary>CSVファイル出力</summary>
    ''' <param name="isErrorEmptyRow">エラー空行の出力有無</param>
    ''' <returns>処理結果</returns>
    Public Function ExportDirectToCsv(ByVal isErrorEmptyRow As Boolean, ByVal fileName As String) As Boolean
      ' The file name is fixed, so no dialog is shown and no path is saved to the settings.
      Return ExportToCsv(isErrorEmptyRow, Function() fileName)
    End Function

    ''' <summary>CSVファイル出力</summary>
    ''' <param name="isErrorEmptyRow">エラー空行の出力有無</param>
    ''' <returns>処理結果</returns>
    Public Function ExportToCsv(ByVal isErrorEmptyRow As Boolean, ByVal getFileName As Func(Of String)) As Boolean

      ' The empty check runs first. A Nothing file name, such as from a cancelled dialog, then
      ' returns False before any file is opened.
      If Not ExportErrorEmptyRow(isErrorEmptyRow) Then
        Return False
      End If

      Dim fileName As String = getFileName()
      If fileName Is Nothing Then
        Return False
      End If

      Using writer As New ExportCsvWriter

        writer.Open(fileName, False)
        Dim exportCount As Integer = 0

        writer.IsEncircle = True
        writer.Delimiter = ","

        ' The header lists each visible column's HeaderText in column order and ends with a single
        ' record terminator.
        If _isExportHeader Then
          '保存ヘッダ出力
          For index As Integer = 0 To Me.ColumnCount - 1
            If Me.Columns(index).Visible Then
              writer.WriteFieldAppend(Me.Columns(index).HeaderText)
            End If
          Next
          writer.WriteFieldEnd()
        End If

        '行単位で出力
        Dim rIndex As Integer
        ' Only visible rows other than the new-row placeholder are written and counted; hidden
        ' rows are skipped.
        For rIndex = 0 To Me.Rows.Count - 1
          Dim tRow As DataGridViewRow = Me.Rows(rIndex)
          'New行以外かつ表示中の行
          If tRow.IsNewRow = False AndAlso tRow.Visible = True Then
            '新規行以外で表示中のセルを値を取得
            Dim cIndex As Integer
            For cIndex = 0 To Me.ColumnCount - 1
              Dim tCol As System.Windows.Forms.DataGridViewColumn = Me.Columns(cIndex)

              '表示列のみ
              If tCol.Visible = True Then
                'テキストボックス・コンボボックス・チェックボックスでできる
                If TypeOf tCol Is DataGridViewTextBoxColumn OrElse _
                   TypeOf tCol Is DataGridViewComboBoxColumn OrElse _
                   TypeOf tCol Is DataGridViewCheckBoxColumn Then

                  ' A Nothing value exports as an empty string. A combo exports its display text
                  ' from FormattedValue, not its stored key. A checkbox exports as the ON or OFF
                  ' text. Other columns use Convert.ToString.
                  Dim tempValue As String = ""
                  Dim tempObjValue As Object = tRow.Cells(cIndex).Value
                  If tempObjValue IsNot Nothing AndAlso TypeOf tCol Is DataGridViewComboBoxColumn Then
                    tempValue = Convert.ToString(tRow.Cells(cIndex).FormattedValue)
                  ElseIf TypeOf tCol Is DataGridViewCheckBoxColumn Then
                    tempValue = "チェックＯＦＦ"
                    Dim tempBoolValue As Boolean = False
                    If tempObjValue IsNot Nothing Then
                      ' A stored value of "True" or "False" parses directly. A value such as "1"
                      ' fails to parse and stays OFF unless it matches TrueValue in the check
                      ' below.
                      If Boolean.TryParse(tempObjValue.ToString, tempBoolValue) Then
                        If tempBoolValue Then
                          tempValue = "チェックＯＮ"
                        Else
                          tempValue = "チェックＯＦＦ"
                        End If
                      End If

                      '強引判断（TrueValueと同値はONチェック）
                      Dim checkColumn As DataGridViewCheckBoxColumn = tCol
                      If tempObjValue.ToString = checkColumn.TrueValue Then
                        tempValue = "チェックＯＮ"
                      End If

                    End If
                  Else
                    If tempObjValue IsNot Nothing Then
                      tempValue = Convert.ToString(tempObjValue)
                    End If
                  End If

                  writer.WriteFieldAppend(tempValue)
                End If
              End If
            Next
            ' Every exported row ends with a record terminator, even if it had no visible text,
            ' combo or checkbox columns.
            writer.WriteFieldEnd()
            ' The count covers data rows only, not the header, and is shown with thousands
            ' separators, so 1234 appears as "1,234".
            exportCount += 1
          End If
        Next

        MessageBoxExBase.ShowInformation(MsgEnumInformation.ExcuteComp, String.Format("出力件数：{0}件", exportCount.ToString("#,##0")))

      End Using

      ' True is returned only after all rows are written and the writer is disposed; exceptions
      ' from the writer propagate to the caller.
      Return True

    End Function

    ''' <summary>交換対象となるデータの有無チェック </summary>
    ''' <param name="isErrorEmptyRow">エラー空行の出力有無</param>
    ''' <returns>処理結果</returns>
    Private Function ExportErrorEmptyRow(ByVal isErrorEmptyRow As Boolean) As Boolean
      ' When users can add rows, one row is always the new-row placeholder, so a single row still
      ' means there is no data.
      Dim emptyRowCount As Integer = 0
      If Me.AllowUserToAddRows = True Then
        emptyRowCount = 1
      End If

      ' With isErrorEmptyRow False the check always passes, so an empty grid can still produce a
      ' header-only file.
      If isErrorEmptyRow AndAlso Me.Rows.Count <= emptyRowCount Then
        MessageBoxExBase.ShowError("出力対象のデータ(行)が存在しません。")
        Return False
      End If
      Return True
    End Function

    ''' <summary>データ交換用ファイル選択ダイアログ表示 </summary>
    ''' <param name="exportType">エクスポートタイプ</param>
    ''' <param name="initDir">初期起動時のディレクトリ直接指定</param>
    ''' <returns>ファイル名</returns>
    Private Function ShowSaveDialog(ByVal exportType As GridDataExportTypeList, _
                                    ByVal initDir As String) As String

      ' The dialog instance is reused across calls, so any property not set below keeps its value
      ' from the previous export.
      Dim dialog As SaveFileDialog = _exportFileDialog.MySaveFileDialog

      dialog.Title = "データ保存先を指定してください"

      Dim saveFilePath As String = Nothing
      ' The last chosen path is stored in an XML file under a per-form, per-control key. If the
      ' file or the key is missing, the saved path is Nothing, and initDir and ViewItemName are
      ' used instead.
      If File.Exists(MyForm.SharedInfo.ControlValueManagementPath) Then
        saveFilePath = SharedIO.SimpleXmlDocumentRead(MyForm.SharedInfo.ControlValueManagementPath, _
                                                      GetSaveExportFilePathKey, _
                                                      Nothing)
      End If

      If saveFilePath Is Nothing Then
        Try
          ' In VB, Nothing compares equal to "", so a Nothing initDir (as passed by
          ' ExportDialogToCsv) leaves InitialDirectory unchanged.
          If initDir <> "" Then
            dialog.InitialDirectory = initDir
          End If
        Catch ex As Exception
          '初期起動時のフォルダを指定する場合、存在していないフォルダが有ると例外となるため、こちらで処理する
        End Try
        dialog.FileName = Me.ViewItemName
        If dialog.FileName = "" Then dialog.FileName = "明細出力データ"
      Else
        Try
          dialog.InitialDirectory = Path.GetDirectoryName(saveFilePath)
          dialog.FileName = Path.GetFileName(saveFilePath)
        Catch ex As Exception
          '初期値設定がおかしい・・・通常は発生しないはず・・・
        End Try
      End If

      ' Only Csv and Xls set an extension and filter; any other value keeps the dialog's previous
      ' settings.
      Select Case exportType
        Case GridDataExportTypeList.Csv
          dialog.DefaultExt = "csv"
          dialog.Filter = "ＣＳＶファイル|*.csv"
        Case GridDataExportTypeList.Xls
          dialog.DefaultExt = "xls"
          dialog.Filter = "エクセルファイル|*.xls"
      End Select

      ' A cancelled dialog returns Nothing, which ExportToCsv treats as an abort, and the stored
      ' path is left unchanged.
      If dialog.ShowDialog <> Windows.Forms.DialogResult.OK Then
        Return Nothing
      End If

      '選択したパスを設定に退避する
      SharedIO.SimpleXmlDocumentWrite(MyForm.SharedInfo.ControlValueManagementPath, _
                                      GetSaveExportFilePathKey, dialog.FileName, True, True)

      ' The path is saved before the caller writes the file, so it is remembered even if the write
      ' fails afterwards.
      Return dialog.FileName

    End Function

    ''' <summary>
    ''' フォーム名・コントロール名を付与したファイルパス保存用のキーを取得し、複数の画面で実施しても喧嘩しないようにする
    ''' </summary>
    ''' <returns>フォーム名.コントロール名.DataExport</returns>
    Private Function GetSaveExportFilePathKey() As String
      ' For example, form "Form1" and grid "dgvList" give the key "Form1.dgvList.DataExport".
      Return String.Format("{0}.{1}.DataExport", MyForm.Name, Me.Name)
    End Function

#End Region

    ''' <summary>
    ''' Protected Friend lets column and cell code in the same assembly raise the grid's events
    ''' through these methods.
    ''' </summary>
    Protected Friend Sub OnColumnControlSearching(ByVal e As ColumnControlSearchingEventArgs)
      RaiseEvent ColumnControlSearching(Me, e)
    End Sub

    Protected Friend Sub OnColumnControlSearched(ByVal e As ColumnControlSearchedEventArgs)
      RaiseEvent ColumnControlSearched(Me, e)
    End Sub

    Protected Friend Sub OnColumnUserControlSearch(ByVal e As ColumnUserControlSearchEventArgs)
      RaiseEvent ColumnUserControlSearch(Me, e)
    End Sub

    Protected Friend Sub OnColumnSemiAutoSearch(ByVal e As ColumnSemiAutoSearchEventArgs)
      RaiseEvent ColumnSemiAutoSearch(Me, e)
    End Sub

    Protected Friend Sub OnDefaultValuesNeededForce(ByVal rowIndex As Integer)
      ' Raises DefaultValuesNeeded for any existing row by index, not only for the new row.
      OnDefaultValuesNeeded(New DataGridViewRowEventArgs(Me.Rows(rowIndex)))
    End Sub

#Region "チェックボックスの場合の色付け用"

    ''' <summary>
    ''' Each column is passed to the column overload, which ignores columns that are not extended
    ''' checkbox columns or whose IsChangeCheckColor is off.
    ''' </summary>
    Public Sub DrawCheckBoxBackColor()
      For col As Integer = 0 To Me.Columns.Count - 1
        DrawCheckBoxBackColor(col)
      Next
    End Sub

    Public Sub DrawCheckBoxBackColor(ByVal colIndex As Integer)
      Dim col As System.Windows.Forms.DataGridViewColumn = Me.Columns(colIndex)

      If TypeOf col Is DataGridViewColumn.DataGridViewCheckBoxColumnExBase Then
        Dim checkCol As DataGridViewColumn.DataGridViewCheckBoxColumnExBase = col
        If checkCol.IsChangeCheckColor Then
          For row As Integer = 0 To Me.Rows.Count - 1
            If Me.Rows(row).IsNewRow = False Then
              DrawCheckBoxBackColor(checkCol, row)
            End If
          Next
        End If
      End If
    End Sub

    Public Sub DrawCheckBoxBackColor(ByVal colIndex As Integer, ByVal rowIndex As Integer)
      Dim col As System.Windows.Forms.DataGridViewColumn = Me.Columns(colIndex)

      If TypeOf col Is DataGridViewColumn.DataGridViewCheckBoxColumnExBase Then
        DrawCheckBoxBackColor(CType(col, DataGridViewColumn.DataGridViewCheckBoxColumnExBase), rowIndex)
      End If
    End Sub

    ''' <summary>
    ''' Colors the whole row through its DefaultCellStyle, not just the cell. With several such
    ''' columns, the last one processed decides the row color. Values are compared as strings with
    ''' TrueValue and FalseValue, and a value matching neither leaves the current color.
    ''' </summary>
    Public Sub DrawCheckBoxBackColor(ByVal col As DataGridViewColumn.DataGridViewCheckBoxColumnExBase, ByVal rowIndex As Integer)
      If col.IsChangeCheckColor Then
        Dim style As DataGridViewCellStyle = Me.Rows(rowIndex).DefaultCellStyle
        Dim tempValue As String = ""
        If Me(col.Name, rowIndex).Value IsNot Nothing Then
          tempValue = Me(col.Name, rowIndex).Value.ToString
        End If

        If col.TrueValue IsNot Nothing AndAlso col.TrueValue.ToString = tempValue Then
          style.BackColor = col.CheckColorON
        ElseIf col.FalseValue IsNot Nothing AndAlso col.FalseValue.ToString = tempValue Then
          style.BackColor = col.CheckColorOFF
        End If
      End If
    End Sub

#End Region

    ''' <summary>
    ''' 空行削除
    ''' </summary>
    Public Sub ExcuteDeleteEmptyRows()
      ' A DeleteEmptyRows setting of NotAction, or an empty grid, disables deletion.
      If Me.DeleteEmptyRows = DeleteEmptyRowsType.NotAction OrElse Me.RowCount = 0 Then
        Return
      End If

      If Me.RowCount = 1 AndAlso Me.Rows.Item(0).IsNewRow = True Then
        Return
      End If

      ' The flag list parallels Rows by index. Only visible, non-new rows can be flagged, and a
      ' flag is cleared by any IDeleteEmptyRows column that reports a non-empty value.
      Dim deleteRows As New List(Of Boolean)
      For irow As Integer = 0 To Me.RowCount - 1
        deleteRows.Add(False)
        If Me.Rows(irow).IsNewRow = False AndAlso Me.Rows(irow).Visible = True Then
          deleteRows(irow) = True
          For icol As Integer = 0 To Me.ColumnCount - 1
            If TypeOf Me.Columns(icol) Is IDeleteEmptyRows Then
              If DirectCast(Me.Columns(icol), IDeleteEmptyRows).IsEmptyValue(Me(icol, irow).Value) = False Then
                deleteRows(irow) = False
              End If
            End If

          Next
        End If
      Next

      ' Rows are removed from the bottom up, so removing one row does not shift the indexes of
      ' rows still to be checked.
      For index As Integer = deleteRows.Count - 1 To 0 Step -1
        If deleteRows(index) Then
          Me.Rows.RemoveAt(index)
        End If
      Next

    End Sub

    ''' <summary>
    ''' Always clears the snapshot first. Then, only for an enabled, visible and editable grid with
    ''' target columns, it stores one column-name-to-value dictionary per non-new row, in row order.
    ''' </summary>
    Public Sub UserModifiedReset() Implements IUserModified.UserModifiedReset
      _modifiedValue = New List(Of Dictionary(Of String, Object))

      If Me.Enabled = False OrElse Me.Visible = False OrElse Me.ReadOnly = True Then
        Return
      End If

      Dim colNames As List(Of String) = GetModifiedTargetColumn()
      If colNames.Count = 0 Then
        Return
      End If

      For irow As Integer = 0 To Me.Rows.Count - 1
        If Me.Rows(irow).IsNewRow = False Then
          Dim init As New Dictionary(Of String, Object)
          For Each colname In colNames
            init.Add(colname, Me(colname, irow).Value)
          Next
          _modifiedValue.Add(init)
        End If
      Next

    End Sub

    Protected Friend Sub OnCellUserEditError(ByVal e As CellUserEditErrorEventArgs)
      RaiseEvent CellUserEditError(Me, e)
    End Sub

    ''' <summary>
    ''' Handles Enter and Tab while error checking is on. The And &amp;HFFFF mask removes the
    ''' modifier bits from keyData, so Shift+Tab reaches the key tests as Tab.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
      Try

        If Me.RowCount > 0 AndAlso _runErrorCheck <> ControlErrorCheckMode.NotExcuteErrorCheck Then
          If IsMustEnterKeyProcess(keyData And &HFFFF) OrElse _
             IsMustTabKeyProcess(keyData And &HFFFF) Then
            ' On the new row with an empty editor, validation is skipped. Shift moves back;
            ' otherwise, if IsNewRowNextControl is set, the edit is ended and focus leaves the
            ' grid. Either way the key is consumed.
            If Me.Rows(_editRowIndex).IsNewRow AndAlso _
               Me.EditingControl IsNot Nothing AndAlso Me.EditingControl.Text = "" Then
              If SharedKeyboard.ShiftKeyDown Then
                Try
                  ' The flag is raised only around EndEdit and is reset in Finally, even if
                  ' EndEdit throws; InvalidOperationException from EndEdit is ignored.
                  _escCellEndEditCheck = True
                  Me.EndEdit()
                Catch ex As InvalidOperationException
                  '何もしない
                Finally
                  _escCellEndEditCheck = False
                End Try
                SelectBackCell()
              ElseIf IsNewRowNextControl Then
                Try
                  _escCellEndEditCheck = True
                  Me.EndEdit()
                Catch ex As InvalidOperationException
                  '何もしない
                Finally
                  _escCellEndEditCheck = False
                End Try
                Try
                  Me.FindForm.SelectNextControl(Me, True, True, True, True)
                Catch ex As InvalidOperationException

                End Try
              End If
              Return True
            End If

            ' An editable combo validates its typed text, which has not been committed to the
            ' cell's Value yet; a DropDownList combo uses the cell value.
            Dim currentValue As Object = Me.CurrentCell.Value

            If Me.EditingControl IsNot Nothing AndAlso _
               TypeOf Me.EditingControl Is ComboBox Then
              Dim combo As ComboBox = Me.EditingControl
              If combo.DropDownStyle <> ComboBoxStyle.DropDownList Then
                currentValue = combo.Text
              End If
            End If

            ' A failed check consumes the key and keeps focus on the current cell.
            If DoCheckUserEdit(currentValue) = False Then
                Return True
            End If

            If SharedKeyboard.ShiftKeyDown Then
              SelectBackCell()
            Else
              SelectNextCell()
            End If
            Return True
          End If
        End If

        Return MyBase.ProcessDialogKey(keyData)

      Finally

        ' Runs on every exit path and restores the default cursor if the handling above left none.
        If Cursor.Current Is Nothing Then
          Cursor.Current = Cursors.Default
        End If

      End Try
    End Function

    Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean

      ' Enter raises the user row-select event before any navigation happens.
      If IsMustEnterKeyProcess(e.KeyCode) AndAlso Me.CurrentRow IsNot Nothing Then
        RaiseUserRowSelectEvent(Me.CurrentRow.Index)
      End If

      If IsMustEnterKeyProcess(e.KeyCode) OrElse IsMustTabKeyProcess(e.KeyCode) Then
        ' MaxEditRows 0 means no limit. With MaxEditRows 5, row index 5 gives 6 > 5, so instead of
        ' moving forward, Shift moves back, or focus leaves the grid if IsNewRowNextControl is
        ' set.
        If Me.CurrentCellAddress.Y + 1 > Me.MaxEditRows And Me.MaxEditRows <> 0 Then

          If SharedKeyboard.ShiftKeyDown Then
            SelectBackCell()
          ElseIf IsNewRowNextControl Then
            Try
              Me.FindForm.SelectNextControl(Me, True, True, True, True)
            Catch ex As InvalidOperationException

            End Try
          End If

          Return True
        Else
          ' This applies only to Enter, not Tab, and only when the current cell is editable; other
          ' column types fall through to normal navigation.
          If e.KeyCode = Keys.Enter AndAlso _isBeginEditKeyPressEnter AndAlso IsCellEdit() = True Then
            '初期処理中のフォーカス移動の場合、入力モードとするならば、強制的に入力編集モードにする
            '※但し、テキストボックス、コンボボックスのみ
            If TypeOf Me.Columns(Me.CurrentCellAddress.X) Is DataGridViewColumn.DataGridViewTextBoxColumnExBase OrElse _
               TypeOf Me.Columns(Me.CurrentCellAddress.X) Is DataGridViewColumn.DataGridViewComboBoxColumnExBase Then
              MyBase.BeginEdit(True)
              Return True
            End If
          End If

          If SharedKeyboard.ShiftKeyDown Then
            SelectBackCell()
          Else
            SelectNextCell()
          End If

          Return True
        End If
      End If

      ' Delete removes the selected rows bottom first, each through OnUserDeletingRow and
      ' OnUserDeletedRow as on Windows; Mono's own Delete raises neither.
      If e.KeyCode = Keys.Delete AndAlso Me.AllowUserToDeleteRows AndAlso Not Me.IsCurrentCellInEditMode AndAlso Me.SelectedRows.Count > 0 Then
        ' ToList takes a copy of the rows first because removing rows changes SelectedRows during
        ' the loop. A handler that sets Cancel keeps its row in the grid.
        For Each row As DataGridViewRow In Me.SelectedRows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).OrderByDescending(Function(r) r.Index).ToList()
          Dim args As New DataGridViewRowCancelEventArgs(row)
          OnUserDeletingRow(args)
          If Not args.Cancel Then
            Me.Rows.Remove(row)
            OnUserDeletedRow(New DataGridViewRowEventArgs(row))
          End If
        Next
        Return True
      End If

      Return MyBase.ProcessDataGridViewKey(e)

    End Function

  End Class
End Namespace

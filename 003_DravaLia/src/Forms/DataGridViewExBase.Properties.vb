' Declares the grid's public events and designer-visible settings, each held in a backing field.
' Other code in the class reads these fields when it handles keys, editing, row deletion, error
' checks and drawing. Error state is kept in three places: a per-cell dictionary, a per-row
' dictionary and one grid-level InputErrorInfo. The row query also checks the row's cells, and the
' grid query checks every row except the new row. Typed accessors read a cell by index or column
' name and turn Nothing, DBNull and blank into "" or a default the caller supplies. Every setter
' except IsSetBlankDataSourceNullValue only stores its value.
Imports DravaLia.Errors
Imports DravaLia.Intfs
Imports DravaLia.EnumType
Imports DravaLia.Resources
Imports System.ComponentModel

Namespace Forms

    Partial Public Class DataGridViewExBase
        Inherits System.Windows.Forms.DataGridView


        Implements IControlClear, IUserModified


#Region "親子位置更新イベント"

        ' -------------------------------------------------
        ' カラム毎コントロール位置制御イベント定義
        ' -------------------------------------------------
        Public Event ColumnUserControlSearch As ColumnUserControlSearchEventHandler

#End Region

#Region "セミオート検索表示イベント"

        ' -------------------------------------------------
        ' セミオート検索イベント定義
        ' -------------------------------------------------
        Public Event ColumnSemiAutoSearch As ColumnSemiAutoSearchEventHandler

#End Region

#Region "ユーザーによる行削除前イベント"

        ''' <summary>
        ''' Handlers must match UserPreDeletingRowEventHandler; this line only declares the event.
        ''' </summary>
        Public Event UserPreDeletingRow As UserPreDeletingRowEventHandler

#End Region

#Region "UserFormatCellBeginEdit イベント"

        ''' <summary>
        ''' Listeners attach with AddHandler or Handles and must match
        ''' UserFormatCellBeginEditEventHandler.
        ''' </summary>
        Public Event UserFormatCellBeginEdit As UserFormatCellBeginEditEventHandler

#End Region

#Region "UserFormatCellEndEdit イベント"

        ''' <summary>
        ''' Declared with its own delegate type, so handlers use the signature of
        ''' UserFormatCellEndEditEventHandler.
        ''' </summary>
        Public Event UserFormatCellEndEdit As UserFormatCellEndEditEventHandler

#End Region

#Region "Operator"

        ''' <summary>
        ''' The designer turns the string "EnterRight" into the enum through its type converter, so
        ''' the text must match a CellMoveModeType member name exactly. DefaultValue only decides
        ''' when the designer writes or resets the value; it does not give _cellMoveMode its
        ''' starting value.
        ''' </summary>
        <Browsable(True), _
         DefaultValue(GetType(CellMoveModeType), "EnterRight"), _
         Description("セルの移動モードを設定します。"), _
         Category("Extend - 動作")> _
        Public Overridable Property CellMove As CellMoveModeType
            Get
                Return _cellMoveMode
            End Get
            Set(value As CellMoveModeType)
                ' Stored without checks, so any integer cast to CellMoveModeType is kept,
                ' including values that match no declared member.
                _cellMoveMode = value
            End Set
        End Property

        ''' <summary>
        ''' 新規行オリジナル処理
        ''' </summary>
        <Browsable(True), _
         DefaultValue(True), _
         Description("新規行で何も入力されずEnterキーが押された場合に次のコントロールに移動する場合はTrueを設定します"), _
         Category("Extend - 動作")> _
        Public Overridable Property IsNewRowNextControl As Boolean
            Get
                Return _isNewRowNextControl
            End Get
            Set(value As Boolean)
                ' Assigning only records the flag; nothing is re-evaluated or redrawn at the
                ' moment of the assignment.
                _isNewRowNextControl = value
            End Set
        End Property

        ''' <summary>
        ''' Enterキー押下でのCellBeginEdit制御
        ''' </summary>
        <Browsable(True), _
         DefaultValue(True), _
         Description("編集可能なテキスト／コンボでEnterキーが押されたら編集状態にします"), _
         Category("Extend - 動作")> _
        Public Overridable Property IsBeginEditKeyPressEnter As Boolean
            Get
                Return _isBeginEditKeyPressEnter
            End Get
            Set(value As Boolean)
                _isBeginEditKeyPressEnter = value
            End Set
        End Property

        ''' <summary>
        ''' DefaultValue(True) affects only designer serialization: the designer leaves the property
        ''' out of generated code while it is True. A new instance starts with whatever
        ''' _isBeginEditOnEnter holds, not with this attribute.
        ''' </summary>
        <Browsable(True), _
         DefaultValue(True), _
         Description("編集可能なセルにフォーカスが設定された場合に編集状態にします"), _
         Category("Extend - 動作")> _
        Public Overridable Property IsBeginEditOnEnter As Boolean
            Get
                Return _isBeginEditOnEnter
            End Get
            Set(value As Boolean)
                ' Plain assignment; the new value is seen by whatever reads _isBeginEditOnEnter
                ' next.
                _isBeginEditOnEnter = value
            End Set
        End Property

        ''' <summary>
        ''' 最大入力可能行数
        ''' </summary>
        <Browsable(True), _
         DefaultValue(0), _
         Description("最大入力可能行数を設定します。０を指定した場合には入力制限なしとなります"), _
         Category("Extend - 動作")> _
        Public Overridable Property MaxEditRows As Integer
            Get
                Return _maxEditRows
            End Get
            Set(value As Integer)
                ' Stored without range checks; the setter accepts negative numbers as well as zero
                ' and positive counts.
                _maxEditRows = value
            End Set
        End Property

        ''' <summary>
        ''' 空行を自動削除する
        ''' </summary>
        <Browsable(True), _
         DefaultValue(GetType(DeleteEmptyRowsType), "None"),
         Description("空行の自動削除モードを設定します"), _
         Category("Extend - 動作")> _
        Public Overridable Property DeleteEmptyRows As DeleteEmptyRowsType
            Get
                ' The default None is given as a string in the attribute and converted through the
                ' DeleteEmptyRowsType type converter when the designer compares or resets it.
                Return _deleteEmptyRows
            End Get
            Set(value As DeleteEmptyRowsType)
                _deleteEmptyRows = value
            End Set
        End Property

        ''' <summary>
        ''' Only a flag. In a WinForms combo box a SelectedIndex of -1 means no item is selected,
        ''' which is the state the description refers to.
        ''' </summary>
        <Browsable(True), _
         DefaultValue(True), _
         Description("コンボボックスが設定されたセルの[ Cell.Value Is Nothing ]の場合は、コンボの選択を未選択(SelectIndex=-1)するリセットする場合はTrueを設定してください"), _
         Category("Extend - 動作")> _
        Public Overridable Property IsResetComboSelectIndex As Boolean
            Get
                Return _isResetComboSelectIndex
            End Get
            Set(value As Boolean)
                _isResetComboSelectIndex = value
            End Set
        End Property

        ''' <summary>
        ''' TABキー操作をプロパティを使用して対応する
        ''' </summary>
        <Browsable(True), _
         DefaultValue(True), _
         Description("TABキーの制御を自動で行うかを設定します。自動で行う場合はTrueを指定します。Trueにするとセルが編集時／未編集時に関わらずEnterキーと同じセル移動を行います。ただし、StandardTab=Trueの場合は標準の動作に従い何もしません。"), _
         Category("Extend - 動作")> _
        Public Overridable Property IsAutomaticTabKey As Boolean
            Get
                ' StandardTab is the built-in DataGridView property. When it is True, Tab moves
                ' focus out of the grid, which is the standard behaviour the description defers
                ' to.
                Return _isAutomaticTabKey
            End Get
            Set(value As Boolean)
                _isAutomaticTabKey = value
            End Set
        End Property

        ''' <summary>
        ''' This is the one property here whose setter changes grid state as well as storing a flag.
        ''' </summary>
        <Browsable(True), _
         DefaultValue(False), _
         Description("初期化時に[ DefaultCellStyle.DataSourceNullValue ]をブランク("")で設定する場合はTrue設定します。グリッドを未入力にするとデフォルトでは値がNothingになるので回避方法として指定ができます。ただし、初回のバインドでバインド先がNothingでバインドされるとブランクにはなりません。"), _
         Category("Extend - 動作")> _
        Public Overridable Property IsSetBlankDataSourceNullValue As Boolean
            Get
                Return _isSetBlankDataSourceNullValue
            End Get
            Set(value As Boolean)

                ' The DesignMode test leaves the design-time grid's DefaultCellStyle untouched, so
                ' the blank value is applied only in a running form.
                If Me.DesignMode = False Then
                    ' Only True has an effect. Assigning False later leaves DataSourceNullValue at
                    ' "" and does not restore the earlier value.
                    If value = True Then
                        ' DataSourceNullValue is what the grid writes back to a bound source when
                        ' a cell is committed empty. Its usual value is DBNull, so with "" a
                        ' cleared cell stores an empty string. Cells whose own style does not
                        ' override it inherit it from DefaultCellStyle.
                        DefaultCellStyle.DataSourceNullValue = ""
                    End If
                End If

                ' The flag is stored after the style change and also in design mode, so the
                ' designer still records the chosen value.
                _isSetBlankDataSourceNullValue = value

            End Set
        End Property

        ''' <summary>
        ''' With no Description or Category attribute, this property appears in the property grid's
        ''' Misc group without help text.
        ''' </summary>
        <Browsable(True), _
         DefaultValue(False)> _
        Public Overridable Property CellEnterForceNoEdit As Boolean
            Get
                Return _cellEnterForceNoEdit
            End Get
            Set(value As Boolean)
                ' Plain assignment with no side effects on the grid.
                _cellEnterForceNoEdit = value
            End Set
        End Property

        ''' <summary>
        ''' クリア中
        ''' </summary>
        <Browsable(False), _
         Category("Extend - 動作")> _
        Public Overridable ReadOnly Property IsNowControlClear As Boolean
            Get
                ' Read-only, with no setter, so outside code can read the flag but not change it
                ' through this property. Browsable(False) hides it from the property grid, so its
                ' Category attribute has no visible effect there.
                Return _isNowControlClear
            End Get
        End Property

        ''' <summary>
        ''' RowRemoveCurrent・RowRemoveAtメソッド or ユーザーの行削除前に削除メッセージを表示する
        ''' </summary>
        <Browsable(True), _
         DefaultValue(True), _
         Description("RowRemoveCurrent・RowRemoveAtメソッド or ユーザーの行削除前に削除メッセージを表示する場合はTrueを設定します"), _
         Category("Extend - 動作")> _
        Public Overridable Property IsRowDeleteMsg As Boolean
            Get
                Return _isRowDeleteMsg
            End Get
            Set(value As Boolean)
                ' Stored as given; the setter neither shows a message nor touches any rows.
                _isRowDeleteMsg = value
            End Set
        End Property

        ''' <summary>
        ''' 行削除メッセージのデフォルト・ボタン設定
        ''' </summary>
        <Browsable(True), _
         DefaultValue(True), _
         Description("行削除で確認メッセージが表示される場合にデフォルトボタンをYesにする場合はTrueを設定します"), _
         Category("Extend - 動作")> _
        Public Overridable Property IsRowDeleteMsgBtnYes As Boolean
            Get
                Return _isRowDeleteMsgBtnYes
            End Get
            Set(value As Boolean)
                ' Only records which button is preferred; it has meaning only together with
                ' IsRowDeleteMsg being True.
                _isRowDeleteMsgBtnYes = value
            End Set
        End Property

        ''' <summary>
        ''' セルのEnter時にコンボボックスを開く
        ''' </summary>
        <Browsable(True), _
         DefaultValue(True), _
         Description("セルにフォーカスが移動した際にコンボボックスをドロップダウンさせる場合はTrueを設定します"), _
         Category("Extend - 動作")> _
        Public Overridable Property IsEnterComboDropDown As Boolean
            Get
                Return _isEnterComboDropDown
            End Get
            Set(value As Boolean)
                ' Stored without side effects; a combo box that is already open is not closed or
                ' reopened when this changes.
                _isEnterComboDropDown = value
            End Set
        End Property

        ''' <summary>
        ''' Enterキー押下に加え、CellEndEdit()でも行うかを設定
        ''' </summary>
        <Browsable(True), _
         DefaultValue(True), _
         Description("Enterキー押下に加え、CellEndEditのタイミングでもエラーチェックを実行する場合はTrueを設定します"), _
         Category("Extend - 動作")> _
        Public Overridable Property IsDoCheckCellEndEdit As Boolean
            Get
                Return _isDoCheckCellEndEdit
            End Get
            Set(value As Boolean)
                ' Plain assignment; it changes only when checks run, not whether they run.
                _isDoCheckCellEndEdit = value
            End Set
        End Property

        ''' <summary>
        ''' 列ヘッダのクリック時のMsClickEndEditの処理を行う
        ''' </summary>
        <Browsable(True), _
         DefaultValue(True), _
         Description("カラムヘッダがクリックされた場合にセルの編集状態を解除する場合はTrueを設定します"), _
         Category("Extend - 動作")> _
        Public Overridable Property IsColumnHeaderMsClickEndEdit As Boolean
            Get
                Return _isColumnHeaderMsClickEndEdit
            End Get
            Set(value As Boolean)
                ' Stored as given; any cell being edited is not affected at the moment of
                ' assignment.
                _isColumnHeaderMsClickEndEdit = value
            End Set
        End Property

        ''' <summary>
        ''' コントロール値自動クリア
        ''' </summary>
        <Browsable(True), _
         DefaultValue(True), _
         Description("自動でクリア処理を行う場合はTrueを設定します。ただし、エラーアイコンなどは設定に関係なくクリアします"), _
         Category("Extend - 初期化")> _
        Public Overridable Property IsControlClear As Boolean Implements IControlClear.IsControlClear
            Get
                ' Backs the IControlClear.IsControlClear member, so code that works through the
                ' interface reads and writes this same field.
                Return _isControlClear
            End Get
            Set(value As Boolean)
                _isControlClear = value
            End Set
        End Property

#End Region

#Region "エラーチェック(Control)"

        ''' <summary>
        ''' グリッド全体でエラーが存在するかを返す
        ''' </summary>
        <Browsable(False)> _
        Public Overridable ReadOnly Property IsErrorAll As Boolean Implements IControlErrorCheck.IsErrorAll
            Get
                ' And does not short-circuit, so all three values are read on every call and
                ' _gridErrorInfo must not be Nothing. The two dictionaries are tested by Count,
                ' not by ErrorCount. A key whose InputErrorInfo is Nothing or has ErrorCount 0
                ' still makes this True, while IsErrorCell and IsErrorRowOnly report False for
                ' that same entry.
                If _cellErrorInfoList.Count = 0 And _
                        _rowErrorInfoList.Count = 0 And _
                        _gridErrorInfo.ErrorCount = 0 Then
                    ' Reached only when both dictionaries are empty and the grid-level ErrorCount
                    ' is 0.
                    Return False
                Else
                    Return True
                End If
            End Get
        End Property


        ''' <summary>
        ''' セル単位のエラーを返す
        ''' セル単位のエラーが発生しているかを返す
        ''' </summary>
        <Browsable(False)> _
        Public Overridable ReadOnly Property IsErrorCell(ByVal cell As DataGridViewCell) As Boolean Implements IControlErrorCheck.IsErrorCell
            Get
                ' The three separate tests let a missing key, a key mapped to Nothing and a zero
                ' count all mean "no error" without reading ErrorCount on Nothing. Example: a cell
                ' stored with ErrorCount 2 gives True, and the same cell with its count at 0 gives
                ' False while it is still a key.
                If _cellErrorInfoList.ContainsKey(cell) = False Then
                    Return False
                ElseIf _cellErrorInfoList(cell) Is Nothing Then
                    Return False
                ElseIf _cellErrorInfoList(cell).ErrorCount = 0 Then
                    Return False
                Else
                    Return True
                End If
            End Get
        End Property


        ''' <summary>
        ''' 行単位のエラーを返す
        ''' エラーが発生しているかを返す
        ''' </summary>
        <Browsable(False)> _
        Public Overridable ReadOnly Property IsErrorRow(ByVal row As DataGridViewRow) As Boolean Implements IControlErrorCheck.IsErrorRow
            Get
                '// 行に存在する列でエラーが発生している場合は行もエラーとする
                For i As Integer = 0 To ColumnCount - 1
                    ' Me(i, row.Index) is the grid's Item(columnIndex, rowIndex) indexer, so every
                    ' column is checked for this row, hidden ones included. The first cell in
                    ' error returns True before the row-level entry is looked at. Example: a row
                    ' with no entry in _rowErrorInfoList but a cell in column 3 with ErrorCount 1
                    ' is reported as an error.
                    If IsErrorCell(Me(i, row.Index)) = True Then
                        Return True
                    End If
                Next

                ' Only after all cells are clear is the row-level dictionary consulted, with the
                ' same Nothing and zero-count rules as IsErrorCell.
                If _rowErrorInfoList.ContainsKey(row) = False Then
                    Return False
                ElseIf _rowErrorInfoList(row) Is Nothing Then
                    Return False
                ElseIf _rowErrorInfoList(row).ErrorCount = 0 Then
                    Return False
                Else
                    Return True
                End If
            End Get
        End Property


        ''' <summary>
        ''' 行単位のエラーを返す
        ''' エラーが発生しているかを返す
        ''' </summary>
        <Browsable(False)> _
        Public Overridable ReadOnly Property IsErrorRowOnly(ByVal row As DataGridViewRow) As Boolean Implements IControlErrorCheck.IsErrorRowOnly
            Get
                ' Unlike IsErrorRow, errors in the row's cells are ignored here; only a row-level
                ' entry with a non-zero ErrorCount gives True.
                If _rowErrorInfoList.ContainsKey(row) = False Then
                    Return False
                ElseIf _rowErrorInfoList(row) Is Nothing Then
                    Return False
                ElseIf _rowErrorInfoList(row).ErrorCount = 0 Then
                    Return False
                Else
                    Return True
                End If
            End Get
        End Property


        ''' <summary>
        ''' グリッド単位のエラーを返す
        ''' グリッド単位のエラーが発生しているかを返す
        ''' </summary>
        <Browsable(False)> _
        Public Overridable ReadOnly Property IsErrorGrid As Boolean Implements IControlErrorCheck.IsErrorGrid
            Get
                ' Walks rows in index order and stops at the first one IsErrorRow reports, so a
                ' single cell error anywhere makes the grid report an error. In the worst case the
                ' work grows with rows times columns.
                For i As Integer = 0 To Rows.Count - 1
                    Dim tmpRow As DataGridViewRow = Rows(i)
                    ' The uncommitted new row is skipped, so its cell and row entries are never
                    ' consulted here.
                    If tmpRow.IsNewRow = False Then
                        If IsErrorRow(tmpRow) = True Then
                            Return True
                        End If
                    End If
                Next

                ' With no row or cell error found, the result rests on the grid-level entry alone.
                If _gridErrorInfo.ErrorCount = 0 Then
                    Return False
                Else
                    Return True
                End If
            End Get
        End Property


        ''' <summary>
        ''' グリッド単位のエラーを返す
        ''' グリッド単位のエラーが発生しているかを返す
        ''' </summary>
        <Browsable(False)> _
        Public Overridable ReadOnly Property IsErrorGridOnly As Boolean Implements IControlErrorCheck.IsErrorGridOnly
            Get
                ' Ignores cells and rows entirely; only the single grid-level InputErrorInfo is
                ' read.
                If _gridErrorInfo.ErrorCount = 0 Then
                    Return False
                Else
                    Return True
                End If
            End Get
        End Property


        ''' <summary>
        ''' 自動エラーチェックの実行／非実行手段
        ''' </summary>
        <Browsable(True), _
         DefaultValue(GetType(ControlErrorCheckMode), "AllCheck"), _
         Description("自動エラーチェックの実行モードを設定してください。自動エラーチェックを行う場合は、EditModeをEditOnEnter以外を指定してください。また、自動エラーチェックを実行しないことも可能です"), _
         Category("Extend - エラーチェック")> _
        Public Overridable Property RunErrorCheck As ControlErrorCheckMode Implements IControlErrorCheck.RunErrorCheck
            Get
                Return _runErrorCheck
            End Get
            Set(value As ControlErrorCheckMode)
                ' Stored without looking at EditMode, so the EditOnEnter combination the
                ' description warns about can still be set.
                _runErrorCheck = value
            End Set
        End Property

        ''' <summary>
        ''' コントロール独自でエラープロバイダの表示方法を指定する
        ''' </summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
         Browsable(True), _
         Description("コントロール独自でエラープロバイダの表示方法を指定する場合に設定する内容です。"), _
         Category("Extend - エラーチェック")> _
        Public Overridable ReadOnly Property ErrorProviderSetting As InputErrorProviderSetting Implements IControlErrorCheck.ErrorProviderSetting
            Get
                ' Content serialization makes the designer write the settings held inside this
                ' object rather than replace the object, which is why there is no setter. Callers
                ' get the instance in _errorProviderSetting itself, so changes made through it
                ' apply directly.
                Return _errorProviderSetting
            End Get
        End Property


        ''' <summary>
        ''' Visible=Falseの場合に自動エラーチェックの実行／非実行手段
        ''' </summary>
        <Browsable(True), _
         DefaultValue(False), _
         Description("[ Visible=False ]の場合に自動エラーチェックを実行する場合はTrueを設定してください"), _
         Category("Extend - エラーチェック")> _
        Public Overridable Property IsErrorCheckForHide As Boolean Implements IControlErrorCheck.IsErrorCheckForHide
            Get
                Return _isErrorCheckForHide
            End Get
            Set(value As Boolean)
                ' Plain assignment; it affects only checks that run after the change.
                _isErrorCheckForHide = value
            End Set
        End Property


        ''' <summary>
        ''' Enabled=Falseの場合に自動エラーチェックの実行／非実行手段
        ''' </summary>
        <Browsable(True), _
         DefaultValue(False), _
         Description("[ Enabled=False ]の場合に自動エラーチェックを実行する場合はTrueを設定してください"), _
         Category("Extend - エラーチェック")> _
        Public Overridable Property IsErrorCheckForDisabled As Boolean Implements IControlErrorCheck.IsErrorCheckForDisabled
            Get
                Return _isErrorCheckForDisabled
            End Get
            Set(value As Boolean)
                ' Stored as given; existing error marks are not recalculated when the flag
                ' changes.
                _isErrorCheckForDisabled = value
            End Set
        End Property


        ''' <summary>
        ''' ReadOnly=Trueの場合に自動エラーチェックの実行／非実行手段
        ''' </summary>
        <Browsable(True), _
         DefaultValue(False), _
         Description("[ ReadOnly=True ]の場合に自動エラーチェックを実行する場合はTrueを設定してください"), _
         Category("Extend - エラーチェック")> _
        Public Overridable Property IsErrorCheckForReadOnly As Boolean Implements IControlErrorCheck.IsErrorCheckForReadOnly
            Get
                Return _isErrorCheckForReadOnly
            End Get
            Set(value As Boolean)
                ' Same pattern as the Hide and Disabled flags: only the stored value changes.
                _isErrorCheckForReadOnly = value
            End Set
        End Property

        ''' <summary>
        ''' 編集できないセルに対する自動エラーチェックの実行／非実行手段
        ''' </summary>
        <Browsable(True), _
         DefaultValue(False), _
         Description("編集できないセルに自動エラーチェックを実行する場合はTrueを設定してください"), _
         Category("Extend - エラーチェック")> _
        Public Overridable Property IsErrorCheckForCellEdit As Boolean
            Get
                ' Unlike the neighbouring Hide, Disabled and ReadOnly flags, this one implements
                ' no IControlErrorCheck member.
                Return _isErrorCheckForCellEdit
            End Get
            Set(value As Boolean)
                _isErrorCheckForCellEdit = value
            End Set
        End Property

        ''' <summary>
        ''' このコントロールのセル単位エラー情報一覧
        ''' </summary>
        <Browsable(False)> _
        Public Overridable ReadOnly Property CellErrorInfoList As Dictionary(Of DataGridViewCell, InputErrorInfo)
            Get
                ' Returns the dictionary itself, not a copy, so entries a caller adds or removes
                ' change what IsErrorAll, IsErrorCell and IsErrorRow report. Keys are cell
                ' objects, and a cell stays a key until it is removed from this dictionary.
                Return _cellErrorInfoList
            End Get
        End Property

        ''' <summary>
        ''' このコントロールの行単位エラー情報一覧
        ''' </summary>
        <Browsable(False)> _
        Public Overridable ReadOnly Property RowErrorInfoList As Dictionary(Of DataGridViewRow, InputErrorInfo)
            Get
                ' The live row dictionary shared with IsErrorRow, IsErrorRowOnly and IsErrorAll;
                ' keys are row objects, not row indexes.
                Return _rowErrorInfoList
            End Get
        End Property


        ''' <summary>
        ''' このコントロールのグリッド単位エラー情報
        ''' </summary>
        <Browsable(False)> _
        Public Overridable ReadOnly Property GridErrorInfo As InputErrorInfo
            Get
                ' The same instance that IsErrorAll, IsErrorGrid and IsErrorGridOnly read; they
                ' read its ErrorCount without a Nothing check.
                Return _gridErrorInfo
            End Get
        End Property

#End Region

#Region "エラーチェック(Grid)"

        <Browsable(True), _
         DefaultValue(False), _
         Description("最低１行以上の入力がないとエラーとする場合はTrueに設定してください"), _
         Category("Extend - エラーチェック")> _
        Public Overridable Property IsMustLineInput As Boolean
            Get
                Return _isMustLineInput
            End Get
            Set(value As Boolean)
                ' Only stores the flag; no rows are counted at assignment time.
                _isMustLineInput = value
            End Set
        End Property

        ''' <summary>
        ''' The string is stored exactly as typed. No splitting on commas or pipes happens here, so
        ''' an unknown column name is not rejected when it is set.
        ''' </summary>
        <Browsable(True), _
         DefaultValue(""), _
         Description("特定のグループで重複した入力をエラーとする場合はそのグループ文字を設定します。複数の列をグループとする場合は、カンマをセパレータとし、パイプ文字で複数グループを指定できます。ex.ItemCode,ItemName|ItemSub1"), _
         Category("Extend - エラーチェック")> _
        Public Overridable Property IsDupeInput As String
            Get
                Return _isDupeInput
            End Get
            Set(value As String)
                _isDupeInput = value
            End Set
        End Property

        ''' <summary>
        ''' Has meaning only alongside a non-empty IsDupeInput; the setter does not require one.
        ''' </summary>
        <Browsable(True), _
         DefaultValue(False), _
         Description("特定のグループでの重複エラーの判定で空白(Nothing)もエラーとする場合はTrueを設定します。"), _
         Category("Extend - エラーチェック")> _
        Public Overridable Property IsDupeInputNullError As Boolean
            Get
                Return _isDupeInputNullError
            End Get
            Set(value As Boolean)
                _isDupeInputNullError = value
            End Set
        End Property

#End Region

#Region "描画制御(Control)"

        <Browsable(True), _
         DefaultValue(GetType(DrawHeaderSeqList), "None"), _
         Description("左固定列に行番号を表示する／しないを設定します。また、描画する場合はどのように描画するかを設定します。"), _
         Category("Extend - 表示")> _
        Public Overridable Property DrawHeaderSeq As DrawHeaderSeqList
            Get
                Return _drawHeaderSeq
            End Get
            Set(value As DrawHeaderSeqList)
                ' Stored without forcing a repaint, so an already drawn header keeps its look
                ' until the grid paints again.
                _drawHeaderSeq = value
            End Set
        End Property

        ''' <summary>
        '''DrawHeaderSeqがNone以外の設定の場合に、行番号の書式設定
        ''' </summary>
        <Browsable(True), _
         DefaultValue("( {0} )"), _
         Description("左固定列に行番号を表示する場合の書式設定を行います。内部でString.Formatを使用して{0}に列番号を代入するため、指定文字には必ず{0}を含めてください。"), _
         Category("Extend - 表示")> _
        Public Overridable Property DrawHeaderSeqFormatString As String
            Get
                Return _drawHeaderSeqFormatString
            End Get
            Set(value As String)
                ' The setter does not check for {0}. Formatting the default "( {0} )" with 12
                ' yields "( 12 )". A format with {1} or an unmatched brace makes String.Format
                ' throw FormatException when it is used.
                _drawHeaderSeqFormatString = value
            End Set
        End Property

        ''' <summary>
        ''' 項目の論理名（日本語名称）
        ''' </summary>
        <Browsable(True), _
         DefaultValue(""), _
         Description("エラー表示などで使用される項目の論理名を設定します"), _
         Category("Extend - 表示")> _
        Public Overridable Property ViewItemName As String
            Get
                Return _viewItemName
            End Get
            Set(value As String)
                ' Stored as given, with "" as the designer default.
                _viewItemName = value
            End Set
        End Property

        ''' <summary>
        ''' 必須入力指定された列を色付けする
        ''' </summary>
        <Browsable(True), _
         DefaultValue(True), _
         Description("必須入力に指定された列ヘッダ背景を指定色で描画するか設定します"), _
         Category("Extend - 表示")> _
        Public Overridable Property DrawMustInputHeader As Boolean
            Get
                Return _drawMustInputHeader
            End Get
            Set(value As Boolean)
                ' Only the flag changes; headers already on screen are not repainted by this
                ' setter.
                _drawMustInputHeader = value
            End Set
        End Property

        ''' <summary>
        ''' 必須入力指定された列の色を設定
        ''' </summary>
        <Browsable(True), _
         DefaultValue(GetType(System.Drawing.Color), "DodgerBlue"), _
         Description("必須入力に指定された列ヘッダ背景色を設定します。"), _
         Category("Extend - 表示")> _
        Public Overridable Property DrawMustInputHeaderColor As Color
            Get
                ' The attribute's "DodgerBlue" is converted by ColorConverter, so a designer Reset
                ' restores DodgerBlue. Any Color, Transparent included, is accepted.
                Return _drawMustInputHeaderColor
            End Get
            Set(value As Color)
                _drawMustInputHeaderColor = value
            End Set
        End Property

        ''' <summary>
        ''' フォーカスラインを表示する
        ''' </summary>
        <Browsable(True), _
         DefaultValue(True), _
         Description("フォーカス枠を描画するか設定します"), _
         Category("Extend - 表示")> _
        Public Overridable Property DrawFocusLine As Boolean
            Get
                Return _drawFocusLine
            End Get
            Set(value As Boolean)
                ' Plain assignment with no invalidate call.
                _drawFocusLine = value
            End Set
        End Property

#Region "セル値取得"

        ''' <summary>
        ''' Expression取得（インデックス）
        ''' </summary>
        Public Overridable ReadOnly Property ItemStr(ByVal columnIndex As Integer,
                                                     ByVal rowIndex As Integer) As String
            Get
                ' OrElse stops at Nothing, so IsDBNull is not called for an empty cell. An index
                ' outside the grid throws from the indexer before either test runs.
                If Me.Item(columnIndex, rowIndex).Value Is Nothing OrElse IsDBNull(Me.Item(columnIndex, rowIndex).Value) Then
                    Return ""
                Else
                    ' Non-string values are converted by Visual Basic rules, so an Integer 5 comes
                    ' back as "5". Nothing and DBNull from a bound source both become "".
                    Return CType(Me.Item(columnIndex, rowIndex).Value, String)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Expression取得（カラム名）
        ''' </summary>
        Public Overridable ReadOnly Property ItemStr(ByVal columnName As String,
                                                     ByVal rowIndex As Integer) As String
            Get
                ' Same rules as the index overload, with the column found by name. A name that
                ' matches no column fails in the indexer instead of returning "".
                If Me.Item(columnName, rowIndex).Value Is Nothing OrElse IsDBNull(Me.Item(columnName, rowIndex).Value) Then
                    Return ""
                Else
                    ' A Boolean cell gives "True" or "False", and a Date gives its text in the
                    ' current culture's format.
                    Return CType(Me.Item(columnName, rowIndex).Value, String)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Expression取得（インデックス）
        ''' </summary>
        Public Overridable ReadOnly Property ItemInt(ByVal columnIndex As Integer,
                                                     ByVal rowIndex As Integer,
                                                     ByVal defValue As Integer) As Integer
            Get
                ' Convert.ToString maps both Nothing and DBNull to "", which is why one string
                ' comparison covers all three empty forms. A value made only of spaces is not ""
                ' and goes on to the conversion.
                If Convert.ToString(Me.Item(columnIndex, rowIndex).Value) = "" Then
                    Return defValue
                Else
                    ' Nothing, DBNull and a blank "" fall back to defValue. A numeric string is
                    ' parsed and then rounded to even, so "2.5" gives 2 and "3.5" gives 4. A
                    ' string that is not numeric fails the conversion.
                    Return CType(Me.Item(columnIndex, rowIndex).Value, Integer)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Expression取得（カラム名）
        ''' </summary>
        Public Overridable ReadOnly Property ItemInt(ByVal columnName As String,
                                                     ByVal rowIndex As Integer,
                                                     ByVal defValue As Integer) As Integer
            Get
                ' Example: a cell holding 42 returns 42, and an empty one returns defValue such as
                ' -1. A Long 3000000000 overflows Integer and throws OverflowException instead of
                ' falling back.
                If Convert.ToString(Me.Item(columnName, rowIndex).Value) = "" Then
                    Return defValue
                Else
                    Return CType(Me.Item(columnName, rowIndex).Value, Integer)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Expression取得（インデックス）
        ''' </summary>
        Public Overridable ReadOnly Property ItemLng(ByVal columnIndex As Integer,
                                                     ByVal rowIndex As Integer,
                                                     ByVal defValue As Long) As Long
            Get
                If Convert.ToString(Me.Item(columnIndex, rowIndex).Value) = "" Then
                    Return defValue
                Else
                    ' The same rules apply as for ItemInt: Nothing, "" and DBNull return defValue,
                    ' and any other value is converted by the Visual Basic rules.
                    Return CType(Me.Item(columnIndex, rowIndex).Value, Long)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Expression取得（カラム名）
        ''' </summary>
        Public Overridable ReadOnly Property ItemLng(ByVal columnName As String,
                                                     ByVal rowIndex As Integer,
                                                     ByVal defValue As Long) As Long
            Get
                ' Example: 3000000000 in the cell is returned intact here, although the same value
                ' would overflow ItemInt.
                If Convert.ToString(Me.Item(columnName, rowIndex).Value) = "" Then
                    Return defValue
                Else
                    ' A Double 2.5 in the cell comes back as 2, because CType to Long rounds to
                    ' even instead of truncating.
                    Return CType(Me.Item(columnName, rowIndex).Value, Long)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Expression取得（インデックス）
        ''' </summary>
        Public Overridable ReadOnly Property ItemDbl(ByVal columnIndex As Integer,
                                                     ByVal rowIndex As Integer,
                                                     ByVal defValue As Double) As Double
            Get
                If Convert.ToString(Me.Item(columnIndex, rowIndex).Value) = "" Then
                    Return defValue
                Else
                    ' A string such as "1.5" is parsed, while a non-numeric value fails
                    ' the conversion instead of returning defValue.
                    Return CType(Me.Item(columnIndex, rowIndex).Value, Double)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Expression取得（カラム名）
        ''' </summary>
        Public Overridable ReadOnly Property ItemDbl(ByVal columnName As String,
                                                     ByVal rowIndex As Integer,
                                                     ByVal defValue As Double) As Double
            Get
                ' Strings go through the Visual Basic conversion, which parses with the current
                ' culture, so the same text can read differently between locales.
                If Convert.ToString(Me.Item(columnName, rowIndex).Value) = "" Then
                    Return defValue
                Else
                    Return CType(Me.Item(columnName, rowIndex).Value, Double)
                End If
            End Get
        End Property


        ''' <summary>
        ''' Expression取得（インデックス）
        ''' </summary>
        Public Overridable ReadOnly Property ItemDec(ByVal columnIndex As Integer,
                                                     ByVal rowIndex As Integer,
                                                     ByVal defValue As Decimal) As Decimal
            Get
                If Convert.ToString(Me.Item(columnIndex, rowIndex).Value) = "" Then
                    Return defValue
                Else
                    ' Nothing, a blank or a DBNull cell returns defValue; other values are passed
                    ' to the Decimal conversion.
                    Return CType(Me.Item(columnIndex, rowIndex).Value, Decimal)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Expression取得（カラム名）
        ''' </summary>
        Public Overridable ReadOnly Property ItemDec(ByVal columnName As String,
                                                     ByVal rowIndex As Integer,
                                                     ByVal defValue As Decimal) As Decimal
            Get
                ' Decimal keeps "0.1" exactly, while ItemDbl returns the nearest Double. A Double
                ' cell value such as 1E+30 is outside Decimal's range, so the conversion throws.
                If Convert.ToString(Me.Item(columnName, rowIndex).Value) = "" Then
                    Return defValue
                Else
                    Return CType(Me.Item(columnName, rowIndex).Value, Decimal)
                End If
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Setting this after the form has loaded only changes the flag; the setter itself does not
        ''' restyle any cells.
        ''' </summary>
        <Browsable(True), _
         DefaultValue(False), _
         Description("独自のデフォルトセルスタイルを使用する場合はTrueを設定します。Trueを設定した場合には、MyDefaultCellStyleNormal／MyDefaultCellStyleReadOnlyの内容が各セルのDefaultCellStyleに反映されます。フォームロード後にプログラムコードでセルのReadOnly属性を変更した場合は、手動でセル属性の再設定を行う必要があります。"), _
         Category("Extend - デザイン")> _
        Public Overridable Property UseMyDefaultCellStyle As Boolean
            Get
                Return _useMyDefaultCellStyle
            End Get
            Set(value As Boolean)
                _useMyDefaultCellStyle = value
            End Set
        End Property

#End Region

    End Class

End Namespace

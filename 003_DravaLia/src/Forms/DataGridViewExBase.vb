' Declares the events and protected settings of a DataGridView subclass that also implements the
' IControlClear, IUserModified and IControlErrorCheck interfaces. Most events come in before/after
' pairs: error checks at grid start, cell, row and grid end; control clearing; and column control
' searching. The protected fields hold each grid's behaviour switches, error-tracking state,
' header drawing options, cell styles, export settings and the last edited position. Every field
' is given its starting value where it is declared, and the empty constructor relies on those
' values.
Imports System.Windows.Forms.VisualStyles
Imports DravaLia.DB
Imports DravaLia.Errors
Imports DravaLia.Intfs
Imports DravaLia.EnumType
Imports DravaLia.Drawing
Imports System.Windows.Forms.Design

Namespace Forms

    ''' <summary>
    ''' 入力機能強化DataGridView基底クラス
    ''' </summary>
    <ToolboxBitmap(GetType(DataGridView))>
    Partial Public Class DataGridViewExBase
        Inherits DataGridView
        Implements IControlClear
        Implements IUserModified, IControlErrorCheck

#Region "イベント定義"
        ''' <summary>
        ''' グリッドエラーチェック開始時イベント
        ''' </summary>
        Public Event GridBeginErrorChecking As GridBeginErrorCheckingEventHandler

        ''' <summary>
        ''' グリッドエラーチェック開始後イベント
        ''' </summary>
        Public Event GridBeginErrorChecked As GridBeginErrorCheckedEventHandler

        ''' <summary>
        ''' セルエラーチェック時イベント
        ''' </summary>
        Public Event CellErrorChecking As CellErrorCheckingEventHandler

        ''' <summary>
        ''' セルエラーチェック後イベント
        ''' </summary>
        Public Event CellErrorChecked As CellErrorCheckedEventHandler

        ''' <summary>
        ''' 行エラーチェック時イベント
        ''' </summary>
        Public Event RowErrorChecking As RowErrorCheckingEventHandler

        ''' <summary>
        ''' 行エラーチェック後イベント
        ''' </summary>
        Public Event RowErrorChecked As RowErrorCheckedEventHandler

        ''' <summary>
        ''' グリッドエラーチェック終了時イベント
        ''' </summary>
        Public Event GridEndErrorChecking As GridEndErrorCheckingEventHandler

        ''' <summary>
        ''' グリッドエラーチェック終了後イベント
        ''' </summary>
        Public Event GridEndErrorChecked As GridEndErrorCheckedEventHandler

        ''' <summary>
        ''' コントロールのクリア前に発生するイベント
        ''' </summary>
        Public Event ControlClearing As IControlClear.ControlClearingEventHandler Implements IControlClear.ControlClearing

        ''' <summary>
        ''' コントロールのクリア後に発生するイベント
        ''' </summary>
        Public Event ControlCleared As IControlClear.ControlClearedEventHandler Implements IControlClear.ControlCleared

        ''' <summary>
        ''' ユーザー編集時エラー発生時イベント
        ''' </summary>
        Public Event CellUserEditError As CellUserEditErrorEventHandler

        ''' <summary>
        '''行選択時イベント
        ''' </summary>
        Public Event UserRowSelect As UserRowSelectEventHandler

        ''' <summary>
        ''' 単項目入力チェック前に発生するイベント
        ''' </summary>
        Public Event ColumnControlSearching As ColumnControlSearchingEventHandler

        ''' <summary>
        ''' 単項目入力チェック後に発生するイベント
        ''' </summary>
        Public Event ColumnControlSearched As ColumnControlSearchedEventHandler

#End Region

#Region "フィールド定義"
        ''' <summary>
        ''' Behaviour switches start here, and because they are Protected, derived grids can read
        ''' and change them directly. Cell movement starts in EnterRight mode.
        ''' </summary>
        Protected _cellMoveMode As CellMoveModeType = CellMoveModeType.EnterRight
        Protected _isNewRowNextControl As Boolean = True
        Protected _isBeginEditKeyPressEnter As Boolean = True
        Protected _isBeginEditOnEnter As Boolean = True
        Protected _isMaxLengthSJis As Boolean = True
        ''' <summary>
        ''' Each grid creates its own empty list, so link settings added to one grid do not appear
        ''' in another.
        ''' </summary>
        Protected _changeItemLinkSetting As New List(Of ComboChangeItemLinkSetting)
        Protected _maxEditRows As Integer = 0
        ''' <summary>
        ''' Empty-row deletion starts at None, so no empty-row mode is chosen until this is set.
        ''' </summary>
        Protected _deleteEmptyRows As DeleteEmptyRowsType = DeleteEmptyRowsType.None
        Protected _isResetComboSelectIndex As Boolean = True
        Protected _isAutomaticTabKey As Boolean = True
        Protected _isSetBlankDataSourceNullValue As Boolean = False
        Protected _cellEnterForceNoEdit As Boolean = False
        ''' <summary>
        ''' This starts False, while _isControlClear below starts True, so the two flags begin in
        ''' different states.
        ''' </summary>
        Protected _isNowControlClear As Boolean = False
        Protected _isRowDeleteMsg As Boolean = True
        Protected _isRowDeleteMsgBtnYes As Boolean = True
        Protected _isEnterComboDropDown As Boolean = True
        Protected _isDoCheckCellEndEdit As Boolean = True
        Protected _isColumnHeaderMsClickEndEdit As Boolean = True
        Protected _isControlClear As Boolean = True

        'グリッドエラー描画用
        Protected _cellErrorInfoList As New Dictionary(Of DataGridViewCell, InputErrorInfo)
        ''' <summary>
        ''' Row errors are stored separately from cell errors. Each dictionary is keyed by the row
        ''' or cell object itself and starts empty for every grid.
        ''' </summary>
        Protected _rowErrorInfoList As New Dictionary(Of DataGridViewRow, InputErrorInfo)
        ''' <summary>
        ''' Grid-level error state is a single InputErrorInfo object created together with the grid.
        ''' </summary>
        Protected _gridErrorInfo As New InputErrorInfo
        ''' <summary>
        ''' Error checking starts in AllCheck mode. The hidden, disabled and read-only flags that
        ''' follow all start False.
        ''' </summary>
        Protected _runErrorCheck As ControlErrorCheckMode = ControlErrorCheckMode.AllCheck
        Protected _isErrorCheckForHide As Boolean = False
        Protected _isErrorCheckForDisabled As Boolean = False
        ''' <summary>
        ''' 読み取り専用をエラーチェックの対象にします
        ''' </summary>
        Protected _isErrorCheckForReadOnly As Boolean = False
        ''' <summary>
        ''' Each grid gets its own provider setting object and starts with cell-edit error checking
        ''' and line-required input both False.
        ''' </summary>
        Protected _errorProviderSetting As New InputErrorProviderSetting
        Protected _isErrorCheckForCellEdit As Boolean = False
        Protected _isMustLineInput As Boolean = False
        ''' <summary>
        ''' Unlike the neighbouring flags, this one is typed as String. The null-error flag beside
        ''' it starts False.
        ''' </summary>
        Protected _isDupeInput As String = ""
        Protected _isDupeInputNullError As Boolean = False

        ''' <summary>
        ''' ヘッダーシーケンスを描画するかのフラグ
        ''' </summary>
        Protected _drawHeaderSeq As DrawHeaderSeqList = DrawHeaderSeqList.None

        ''' <summary>
        ''' ヘッダーシーケンスの書式
        ''' </summary>
        Protected _drawHeaderSeqFormatString As String = "( {0} )"

        ''' <summary>
        ''' 必須ラベル
        ''' </summary>
        Protected _viewItemName As String = ""

        ''' <summary>
        ''' 必須入力エラー時ヘッダー描画
        ''' </summary>
        Protected _drawMustInputHeader As Boolean = True

        ''' <summary>
        ''' 必須入力エラー時ヘッダー描画
        ''' </summary>
        Protected _drawMustInputHeaderColor As Color = Color.DodgerBlue

        ''' <summary>
        ''' フォーカスラインを描画するか
        ''' </summary>
        Protected _drawFocusLine As Boolean = True

        ''' <summary>
        ''' プロパティ設定のスタイルを使用するか
        ''' </summary>
        Protected _useMyDefaultCellStyle As Boolean = False
        ''' <summary>
        ''' There are two separate style objects, one for normal cells and one for read-only cells,
        ''' created per grid. They sit alongside _useMyDefaultCellStyle, which starts False.
        ''' </summary>
        Protected _myDefaultCellStyleNormal As New DataGridViewCellStyleExBase
        Protected _myDefaultCellStyleReadOnly As New DataGridViewCellStyleExBase

        ''' <summary>
        ''' 行毎の変更されているもの
        ''' </summary>
        Protected _modifiedValue As New List(Of Dictionary(Of String, Object))

        '============================================================================
        ' Export
        '============================================================================
        Protected _isExportHeader As Boolean = True
        ''' <summary>
        ''' The save dialog is created with each grid. Header export starts True.
        ''' </summary>
        Protected _exportFileDialog As New SaveFileDialogExBase

        '===========================================================================
        ' 編集を行ったセルを記録エリア
        '===========================================================================
        Protected _editRowIndex As Integer = 0 '編集を行ったセルの行インデックス
        ''' <summary>
        ''' The edited row and column both start at 0, the indices of the first cell.
        ''' </summary>
        Protected _editColIndex As Integer = 0 '編集を行ったセルの列インデックス

        ''' <summary>
        ''' Both remembered edit keys start at Keys.A rather than Keys.None.
        ''' </summary>
        Protected _editTextKeyDownChar As Keys = Keys.A
        Protected _editComboKeyDownChar As Keys = Keys.A

        ''' <summary>
        ''' This starts False, as does the check-action flag below.
        ''' </summary>
        Protected _escCellEndEditCheck As Boolean = False

        Protected _isDoCheckAction As Boolean = False

#End Region

        ''' <summary>
        ''' The constructor body is empty. In Visual Basic, the field initialisers above run after
        ''' the base DataGridView constructor and before this body, so every setting already has its
        ''' declared value once construction finishes.
        ''' </summary>
        Public Sub New()
        End Sub

    End Class
End Namespace

' Extends the WinForms ComboBox with several add-ons: per-key and whole-text input checks,
' required-selection rules, zero-padding or event-driven display formatting, case and width
' conversion, byte-based length limits, clearing, a search dialog, multi-column drawing, copying
' the selection into linked controls, and saving and restoring values. Keyboard overrides drive
' most of the flow. OnKeyPress filters each character; on Enter or Tab it runs
' ErrorCheckByControl, which calls ErrorCheck, then raises KeyPressEnter and moves focus.
' OnValidating repeats the same check unless that focus move has just done it. A map from
' ValueMember values to item indexes is rebuilt whenever the data source changes, and it backs the
' lookups used by Leave, the error checks and value restore. Error messages accumulate in
' _errorInfo and are shown through the containing form's error provider, so the control must sit
' on a FormExBase.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Text.RegularExpressions
Imports DravaLia.Forms
Imports DravaLia.Utility
Imports DravaLia.Errors
Imports DravaLia.Intfs
Imports DravaLia.EnumType
Imports DravaLia.Exceptions

Namespace Forms
    ''' <summary>
    ''' ComboBoxコントロール拡張クラス
    ''' </summary>
    <ToolboxBitmap(GetType(ComboBox))> _
    Public Class ComboBoxExBase
        Inherits ComboBox
        Implements IInputControl, IInputError, IControlClear, IControlSearch, IUserModified, ILinkControl, IControlValueManagement
        ''' <summary>
        ''' 入力支援を行う書式リスト
        ''' </summary>
        Public Enum AutoFormatList As Integer
            ''' <summary>書式制御なし</summary>
            None = 0
            ''' <summary>固定桁数の先頭ゼロ埋め入力</summary>
            PadZero = 1
            ''' <summary>入力されている場合に先頭ゼロ埋め</summary>
            PadZeroOnly = 2
            ''' <summary>フォーマッティングイベントで表示書式を定義する</summary>
            UserFormat = 3
        End Enum

        ''' <summary>
        ''' クリア時の振る舞いリスト
        ''' </summary>
        Public Enum ClearTypeList
            ''' <summary>先頭アイテムを選択</summary>
            TopItem = 0
            ''' <summary>未選択状態(先頭アイテムがある場合でも変更)</summary>
            UnSelect = 1
            ''' <summary>プロパティにて設定された内容を選択</summary>
            UserSelect = 2
        End Enum

        ''' <summary>
        ''' Enterキー押下時に行う待ち合わせ動作の種類を設定します。
        ''' </summary>
        Public Enum EnterKeyWaitActions
            ''' <summary>なし</summary>
            None = 0
            ''' <summary>マウスポインタを砂時計にする</summary>
            WaitCursor = 1
        End Enum

        ''' <summary>入力チェックの種類</summary>
        Public Enum ErrorCheckTypeList As Integer
            ''' <summary>チェックを行わない</summary>
            None = 0
            ''' <summary>数値(整数値)</summary>
            Number = 1
            ''' <summary>数値(小数点あり)</summary>
            Numeric = 2
            ''' <summary>半角文字</summary>
            NarrowChar = 3
            ''' <summary>全角文字</summary>
            WideChar = 4
            ''' <summary>半角小文字</summary>
            LowerNarrowChar = 5
            ''' <summary>半角大文字</summary>
            UpperNarrowChar = 6
        End Enum

        ''' <summary>必須入力の種類</summary>
        Public Enum MustInputTypeList As Integer
            ''' <summary>チェックを行わない</summary>
            None = 0
            ''' <summary>DropDownList：選択が必須　TextBox：一覧以外の情報入力を許容</summary>
            MustSelectIndex = 1
            ''' <summary>コントロールの種類に依存せず入力が必須</summary>
            MustInputText = 2
            ''' <summary>先頭アイテムを未選択アイテムとして扱う</summary>
            TopIndexError = 3
            ''' <summary>MustSelectIndexと同じ</summary>
            Must = MustSelectIndex
            ''' <summary>チェックを行わない</summary>
            FreeInput = None
        End Enum

        ''' <summary>自動変換を行う情報のタイプ</summary>
        Public Enum AutoCastList As Integer
            ''' <summary>自動変換を行わない</summary>
            None = 0
            ''' <summary>大文字に変換（半角）</summary>
            Upper = 1
            ''' <summary>小文字に変換（半角）</summary>
            Lower = 2
        End Enum
#Region " イベントの定義 "
        ''' <inheritdoc />
        Public Event EnabledAnyChanged(sender As Object, e As EventArgs) Implements ILinkControl.EnabledAnyChanged


        ''' <inheritdoc />
        Public Event VisibleAnyChanged(sender As Object, e As EventArgs) Implements ILinkControl.VisibleAnyChanged

        ''' <summary>
        ''' 入力チェック開始前に通知されます。
        ''' このイベントでイベントパラメータCancelをTrueにするとチェックを終了します
        ''' </summary>
        Public Event ErrorChecking(sender As Object, e As ErrorCheckingEventArgs) Implements IInputError.ErrorChecking

        ''' <summary>
        ''' 入力チェックエラー時に通知されます(共通チェック／個別チェック)
        ''' </summary>
        Public Event ErrorChecked(sender As Object, e As ErrorCheckedEventArgs) Implements IInputError.ErrorChecked


        ''' <summary>
        ''' 入力チェック完了時に通知されます。入力エラーの有無にかかわらず通知されます。このイベントの通知が終わった後にエラープロバイダの表示処理が行われます。
        ''' </summary>
        Public Event ErrorCheckResult(sender As Object, e As ErrorCheckResultEventArgs) Implements IInputError.ErrorCheckResult

        ''' <summary>
        ''' フォーカスがあるコントロールでEnterキーが押された場合に発生するイベントです。エラーがない場合にイベントが発生します。
        ''' </summary>
        Public Event KeyPressEnter(Sender As Object, e As KeyPressEnterEventArgs) Implements IInputControl.KeyPressEnter

        ''' <inheritdoc />
        Public Event ControlClearing(sender As Object, e As ControlClearingEventArgs) Implements IControlClear.ControlClearing

        ''' <inheritdoc />
        Public Event ControlCleared(sender As Object, e As ControlClearedEventArgs) Implements IControlClear.ControlCleared

        ''' <inheritdoc />
        Public Event ControlSearching(sender As Object, e As ControlSearchingEventArgs) Implements IControlSearch.ControlSearching

        ''' <inheritdoc />
        Public Event ControlSearched(sender As Object, e As ControlSearchedEventArgs) Implements IControlSearch.ControlSearched

        ''' <inheritdoc />
        Public Event UserControlSearch(Sender As Object, e As UserControlSearchEventArgs) Implements IControlSearch.UserControlSearch

        ''' <inheritdoc />
        Public Event SemiAutoSearch(Sender As Object, e As SemiAutoSearchEventArgs) Implements IControlSearch.SemiAutoSearch

        ''' <summary>
        ''' テキスト取得時に通知されるイベントです。
        ''' DropDownListスタイルの場合には発生しません。
        ''' </summary>
        Public Event UserFormatGetText(Sender As Object, e As UserFormatGetTextEventArgs)

        ''' <summary>
        ''' テキスト設定時に通知されるイベントです。
        ''' </summary>
        Public Event UserFormatSetText(Sender As Object, e As UserFormatSetTextEventArgs)

        ''' <summary>
        ''' フォーカスが取得された場合に設定内容を変換して表示テキストを取得／設定する必要がある場合に通知されるイベントです。
        ''' </summary>
        Public Event UserFormatEnter(Sender As Object, e As UserFormatEnterEventArgs)

        ''' <summary>
        ''' フォーカスが離れる場合に設定内容を変換して表示テキストを設定する必要がある場合に通知されるイベントです。
        ''' </summary>
        Public Event UserFormatLeave(Sender As Object, e As UserFormatLeaveEventArgs)
#End Region

#Region " プロパティの定義 "
        ' プロパティ内容についてはインターフェイスにサマリがあります

        Private _myControlSetting As New InputControlSetting

        ''' <summary>
        ''' The designer serializes the members of this nested settings object rather than replacing
        ''' it. OnKeyPress reads its IsMoveEnterKey flag to decide whether Enter or Tab moves focus
        ''' after a successful check.
        ''' </summary>
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DefaultValue(False)> _
        <ComponentModel.Description("入力関連のコントロール全般での共通設定を行います。")> _
        <ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Content)> _
        <ComponentModel.Category("Extend - 動作")> _
        Public ReadOnly Property ControlSetting() As InputControlSetting Implements IInputControl.ControlSetting
            Get
                ' The same instance is returned for the control's whole life, so changes made
                ' through the returned object apply directly to this control.
                Return _myControlSetting
            End Get
        End Property

        ''' <summary>
        ''' The list object is created once and never replaced; the designer fills it item by item
        ''' because of Content serialization.
        ''' </summary>
        Private _linkControl As New List(Of LinkControlSetteing)
        ''' <inheritdoc />
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Content)> _
        <ComponentModel.Description("他のコントロールのEnabledやVisibleなどの連動情報を設定します。")> _
        <ComponentModel.Category("Extend - 動作")> _
        Public ReadOnly Property LinkControl As List(Of LinkControlSetteing) Implements ILinkControl.LinkControl
            Get
                ' Callers add or remove entries on this returned list itself; no copy is made.
                Return _linkControl
            End Get
        End Property

        ''' <summary>
        ''' 有効状態を取得／設定します。設定時に連動イベントを通知します。
        ''' </summary>
        Public Shadows Property Enabled() As Boolean
            Get
                ' Shadows hides the base property, so only code that holds a ComboBoxExBase-typed
                ' reference reaches this getter and setter.
                Return MyBase.Enabled
            End Get
            Set(value As Boolean)
                ' The base value is set first so that handlers of EnabledAnyChanged read the new
                ' state. The event fires on every assignment, even when the value does not change.
                MyBase.Enabled = value
                ' Setting Enabled through a Control-typed reference goes straight to the base
                ' property and does not raise this event, because the member is shadowed rather
                ' than overridden.
                OnEnabledAnyChanged(New EventArgs)
            End Set
        End Property

        ''' <summary>
        ''' 表示状態を取得／設定します。設定時に連動イベントを通知します。
        ''' </summary>
        Public Shadows Property Visible() As Boolean
            Get
                ' Reading through this property and through the base property gives the same
                ' value; only the setter adds behaviour.
                Return MyBase.Visible
            End Get
            Set(value As Boolean)
                ' Assigned before the notification so that linked-control handlers see the final
                ' visibility. Like Enabled, the event is raised only when the value is set through
                ' this type.
                MyBase.Visible = value
                ' Fires even when the assigned value equals the current one.
                OnVisibleAnyChanged(New EventArgs)
            End Set
        End Property

        ''' <inheritdoc />
        Protected Friend Sub OnEnabledAnyChanged(e As EventArgs) Implements ILinkControl.OnEnabledAnyChanged
            ' The event is suppressed in the designer so that linked controls are not toggled
            ' while a form is being edited.
            If (Not DesignMode) Then
                RaiseEvent EnabledAnyChanged(Me, e)
            End If
        End Sub

        ''' <inheritdoc />
        Protected Friend Sub OnVisibleAnyChanged(e As EventArgs) Implements ILinkControl.OnVisibleAnyChanged
            ' Same design-time guard as for Enabled; at run time every call raises the event.
            If (Not DesignMode) Then
                RaiseEvent VisibleAnyChanged(Me, e)
            End If
        End Sub

        ''' <summary>
        ''' When True, SharedControl.MaxLengthSJisKeyPress receives this flag on each key press, and
        ''' MaxLengthTextChanged truncates oversized text by byte count. When False,
        ''' MaxLengthTextChanged does nothing.
        ''' </summary>
        Private _isMaxLengthSJis As Boolean = True
        ''' <inheritdoc />
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DefaultValue(True)> _
        <ComponentModel.Description("MaxLengthの制御をShift_JISとする場合はTrueを設定してください。")> _
        <ComponentModel.Category("Extend - 動作")> _
        Public Property IsMaxLengthSJis As Boolean
            Get
                ' Read on every key press and every text change, so switching it at run time takes
                ' effect immediately.
                Return _isMaxLengthSJis
            End Get
            Set(value As Boolean)
                _isMaxLengthSJis = value
            End Set
        End Property

        ''' <summary>
        ''' Selects the conversion used by AutoFormatGetText, AutoFormatSetText, AutoFormatEnter and
        ''' AutoFormatLeave. It is ignored for the DropDownList style, where every one of those
        ''' methods returns early.
        ''' </summary>
        Private _isAutoFormat As AutoFormatList = AutoFormatList.None
        ''' <inheritdoc />
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DefaultValue(GetType(AutoFormatList), "None")> _
        <ComponentModel.Description("設定した内容で自動的に書式を変換して表示やTextプロパティの内容などを取得／設定します。")> _
        <ComponentModel.Category("Extend - 動作")> _
        Public Property IsAutoFormat() As AutoFormatList
            Get
                ' Returned as stored; there is no validation against DropDownStyle here.
                Return _isAutoFormat
            End Get
            Set(value As AutoFormatList)
                ' Changing the format while the control shows text does not reformat that text;
                ' the new mode applies from the next Text access, Enter or Leave.
                _isAutoFormat = value
            End Set
        End Property

        ''' <summary>
        ''' Entries are applied in list order by ChangeItemLinkAction. That happens on every
        ''' selection change, on Leave, and after each ErrorCheckByControl call.
        ''' </summary>
        Private _changeItemLinkSetting As New List(Of ComboChangeItemLinkSetting)
        ''' <summary>
        ''' 選択内容が変更された場合に連動するコントロールの動作を設定します。
        ''' </summary>
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Content)> _
        <ComponentModel.Description("選択内容が変更された場合に連動するコントロールの動作方法を設定します。")> _
        <ComponentModel.Category("Extend - 動作")> _
        Public ReadOnly Property ChangeItemLinkSetting() As List(Of ComboChangeItemLinkSetting)
            Get
                ' The list is exposed directly; the caller adds entries to it.
                Return _changeItemLinkSetting
            End Get
        End Property

        ''' <summary>
        ''' Applied twice: per keystroke in AutoCastKeyPress, and over the whole text in
        ''' AutoCastTextChanged, so that pasted or programmatically set text is also converted.
        ''' </summary>
        Private _autoCast As AutoCastList = AutoCastList.None
        ''' <summary>
        ''' 入力された内容を自動で変換するタイプを設定します。
        ''' </summary>
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DefaultValue(GetType(AutoCastList), "None")> _
        <ComponentModel.Description("入力内容の自動変換に関する内容を設定します(大文字／小文字など)。")> _
        <ComponentModel.Category("Extend - 動作")> _
        Public Property AutoCast() As AutoCastList
            Get
                ' None turns both conversion paths off. It also turns off the width conversion
                ' that AutoCastTextChanged derives from ErrorCheckType.
                Return _autoCast
            End Get
            Set(value As AutoCastList)
                _autoCast = value
            End Set
        End Property

        ''' <summary>
        ''' When True, OnPreviewKeyDown marks Tab as an input key. Tab then reaches KeyDown and
        ''' KeyPress and is handled like Enter instead of triggering the form's default focus
        ''' navigation.
        ''' </summary>
        Private _isControlTabKey As Boolean = True
        ''' <inheritdoc />
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DefaultValue(True)> _
        <ComponentModel.Description("TABキーを独自に制御する場合はTrueを設定します。Trueの場合には、フォーカス移動などEnterキーと同様の振る舞いを行います。")> _
        <ComponentModel.Category("Extend - 動作")> _
        Public Overridable Property IsControlTabKey() As Boolean Implements IInputControl.IsControlTabKey
            Get
                ' Overridable so that derived controls can compute the flag; OnPreviewKeyDown
                ' reads the field directly, so an override changes only what callers see.
                Return _isControlTabKey
            End Get
            Set(value As Boolean)
                _isControlTabKey = value
            End Set
        End Property

        ''' <summary>
        ''' Controls whether OnValidating runs ErrorCheckByControl when focus leaves by any route
        ''' other than the Enter/Tab path.
        ''' </summary>
        Private _isErrorCheckValidate As Boolean = True
        ''' <inheritdoc />
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DefaultValue(True)> _
        <ComponentModel.Description("Validateイベントを使用してEnterキーが押された場合にエラーチェックを同様に実行する場合はTrueを設定します。")> _
        <ComponentModel.Category("Extend - 動作")> _
        Public Overridable Property IsErrorCheckValidate() As Boolean Implements IInputControl.IsErrorCheckValidate
            Get
                ' As with IsControlTabKey, OnValidating reads the backing field rather than this
                ' property.
                Return _isErrorCheckValidate
            End Get
            Set(value As Boolean)
                _isErrorCheckValidate = value
            End Set
        End Property

        ''' <summary>
        ''' Drives three places: the per-character filter in ErrorCheckKeyPress, the whole-text
        ''' check in MyErrorCheck, and the narrow/wide conversion in AutoCastTextChanged.
        ''' </summary>
        Private _errorCheckType As ErrorCheckTypeList = ErrorCheckTypeList.None
        ''' <inheritdoc />
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DefaultValue(GetType(ErrorCheckTypeList), "None")> _
        <ComponentModel.Description("エラーチェックの動作を設定します。設定値の詳しい内容は、[ DravaLia.Forms.ComboBoxExBase.ErrorCheckTypeList ]を参照してください。")> _
        <ComponentModel.Category("Extend - エラーチェック")> _
        Public Property ErrorCheckType() As ErrorCheckTypeList
            Get
                ' DropDownList controls skip the whole-text check in MyErrorCheck, so for them
                ' this setting affects only key filtering and conversion.
                Return _errorCheckType
            End Get
            Set(value As ErrorCheckTypeList)
                _errorCheckType = value
            End Set
        End Property

        ''' <summary>
        ''' For Numeric checking this allows the '-' key in ErrorCheckKeyPress. It is passed to
        ''' SharedCheck.IsNumeric and chooses which phrase replaces $param3$ in the error message.
        ''' </summary>
        Private _isNumericMinus As Boolean = False
        ''' <inheritdoc />
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DefaultValue(False)> _
        <ComponentModel.Description("エラーチェックでNumericが選択されている場合にマイナスを許可す場合はTrueを設定します。")> _
        <ComponentModel.Category("Extend - エラーチェック")> _
        Public Property IsNumericMinus() As Boolean
            Get
                ' Has no effect unless ErrorCheckType is Numeric.
                Return _isNumericMinus
            End Get
            Set(value As Boolean)
                _isNumericMinus = value
            End Set
        End Property

        ''' <summary>
        ''' Passed to SharedCheck.IsNumeric as the third argument and substituted for $param1$ in
        ''' the Numeric error message.
        ''' </summary>
        Private _maxNumericSeisu As Integer = 0
        ''' <inheritdoc />
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DefaultValue(0)> _
        <ComponentModel.Description("エラーチェックでNumericが選択されている場合の許容される整数部の桁数を設定します。")> _
        <ComponentModel.Category("Extend - エラーチェック")> _
        Public Property MaxNumericSeisu() As Integer
            Get
                ' The default of 0 is passed through unchanged; how IsNumeric reads a zero is
                ' decided there.
                Return _maxNumericSeisu
            End Get
            Set(value As Integer)
                _maxNumericSeisu = value
            End Set
        End Property

        ''' <summary>
        ''' Passed to SharedCheck.IsNumeric and substituted for $param2$. Any value above zero also
        ''' lets the '.' key through in ErrorCheckKeyPress; with 0 the '.' key is rejected.
        ''' </summary>
        Private _maxNumericSyosu As Integer = 0
        ''' <inheritdoc />
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DefaultValue(0)> _
        <ComponentModel.Description("エラーチェックでNumericが選択されている場合の許容される小数部の桁数を設定します。")> _
        <ComponentModel.Category("Extend - エラーチェック")> _
        Public Property MaxNumericSyosu() As Integer
            Get
                ' Read at key-press time, so changing it affects the next keystroke.
                Return _maxNumericSyosu
            End Get
            Set(value As Integer)
                _maxNumericSyosu = value
            End Set
        End Property

        ''' <summary>
        ''' ClearErrorItem replaces this object with a new instance rather than emptying it. A
        ''' reference taken earlier through ErrorInfo therefore keeps the old messages.
        ''' </summary>
        Private _errorInfo As New InputErrorInfo
        ''' <inheritdoc />
        <ComponentModel.Browsable(False)> _
        Public ReadOnly Property ErrorInfo() As InputErrorInfo Implements IInputError.ErrorInfo
            Get
                ' Returns whichever instance is current; after the next ErrorCheck the caller must
                ' read the property again to see the new results.
                Return _errorInfo
            End Get
        End Property

        ''' <summary>
        ''' None disables the required checks. In ErrorCheck it also makes an unselected
        ''' DropDownList, or an empty editable box, pass at once without any further checks.
        ''' </summary>
        Private _mustInputType As MustInputTypeList = MustInputTypeList.None
        ''' <inheritdoc />
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DefaultValue(GetType(MustInputTypeList), "None")> _
        <ComponentModel.Description("必須選択チェックを行うかを設定します。必須チェックは、DropDownの設定を確認して正しく設定する必要があります。")> _
        <ComponentModel.Category("Extend - エラーチェック")> _
        Public Property MustInputType() As MustInputTypeList
            Get
                ' The aliases Must and FreeInput share values with MustSelectIndex and None, so
                ' comparisons against them behave identically.
                Return _mustInputType
            End Get
            Set(value As MustInputTypeList)
                _mustInputType = value
            End Set
        End Property

        ''' <summary>
        ''' Passed as the third argument to the error provider's SetError every time an error
        ''' message is shown.
        ''' </summary>
        Private _errorProviderSetting As New InputErrorProviderSetting
        ''' <inheritdoc />
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Content)> _
        <ComponentModel.Description("コントロール独自でエラープロバイダの表示方法を指定する場合に設定する内容です。")> _
        <ComponentModel.Category("Extend - エラーチェック")> _
        Public ReadOnly Property ErrorProviderSetting() As InputErrorProviderSetting Implements IInputError.ErrorProviderSetting
            Get
                ' Returned by reference; callers change its members in place.
                Return _errorProviderSetting
            End Get
        End Property

        ''' <summary>
        ''' SharedControl.IsNeedControlAutoCheck reads this in ErrorCheck. ErrorCheckByControl reads
        ''' its RunErrorCheck mode to decide whether the automatic check runs at all.
        ''' </summary>
        Private _errorSetting As New InputErrorSetting
        ''' <summary>
        ''' コントロールで処理するエラー処理を設定します
        ''' </summary>
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Content)> _
        <ComponentModel.Description("コントロールで処理するエラー処理(動作など)を指定する場合に設定する内容です。")> _
        <ComponentModel.Category("Extend - エラーチェック")> _
        Public ReadOnly Property ErrorSetting() As InputErrorSetting Implements IInputError.ErrorSetting
            Get
                ' Exposed through IInputError as the same object used internally.
                Return _errorSetting
            End Get
        End Property

        ''' <summary>
        ''' Used only for editable styles in MyErrorCheck. Text that is not empty but matches no
        ''' list item, so that SelectedIndex is -1, fails before the required checks run.
        ''' </summary>
        Private _unMatchListError As Boolean = True
        ''' <summary>
        ''' 一覧に無いアイテムが選択された場合にエラーとする場合はTrueを設定します。
        ''' </summary>
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DefaultValue(True)> _
        <ComponentModel.Description("DropDonwStyleがDropDownList以外で必須入力としない場合にコンボに設定されたリストと一致しなければエラーとする場合はTrueを設定します。")> _
        <ComponentModel.Category("Extend - エラーチェック")> _
        Public Property UnMatchListError() As Boolean
            Get
                ' A DropDownList cannot hold text outside the list, so this flag does not apply to
                ' it.
                Return _unMatchListError
            End Get
            Set(value As Boolean)
                _unMatchListError = value
            End Set
        End Property

        ''' <summary>
        ''' When False, ControlClear still clears errors, raises both clear events and restores a
        ''' saved value, but leaves the selection and text as they are.
        ''' </summary>
        Private _isControlClear As Boolean = True
        ''' <inheritdoc />
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DefaultValue(True)> _
        <ComponentModel.Description("自動でクリア処理を行う場合はTrueを設定します。")> _
        <ComponentModel.Category("Extend - 初期化")> _
        Public Property IsControlClear() As Boolean Implements IControlClear.IsControlClear
            Get
                ' Read at the start of the selection-reset step in ControlClear.
                Return _isControlClear
            End Get
            Set(value As Boolean)
                _isControlClear = value
            End Set
        End Property

        ''' <summary>
        ''' Chooses how ControlClear resets the selection; it applies only when IsControlClear is
        ''' True.
        ''' </summary>
        Private _clearTypeList As ClearTypeList = ClearTypeList.TopItem
        ''' <summary>
        ''' 自動でクリア処理が行われた場合の動作です。
        ''' </summary>
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DefaultValue(GetType(ClearTypeList), "TopItem")> _
        <ComponentModel.Description("自動でクリア処理が行われた場合の動作を設定します")> _
        <ComponentModel.Category("Extend - 初期化")> _
        Public Property ClearType() As ClearTypeList
            Get
                ' Named ClearType publicly while the field and enum use ClearTypeList.
                Return _clearTypeList
            End Get
            Set(value As ClearTypeList)
                _clearTypeList = value
            End Set
        End Property

        ''' <summary>
        ''' When True, OnKeyDown calls ControlClear for Back or Delete in DropDownList style.
        ''' KeyData must match exactly, so the key pressed with Shift or Ctrl does not clear.
        ''' </summary>
        Private _clearKeyDown As Boolean = True
        ''' <summary>
        ''' ドロップダウンリストの場合にBackSpaceやDeleteキーでクリアを行う場合にTrueになります。
        ''' </summary>
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DefaultValue(True)> _
        <ComponentModel.Description("DropDownListが選択されている場合にBackSpaceかDeleteキーが押されたタイミングでControlClearメソッドを実行し、自動的に内容をクリアする場合はTrueを設定してください")> _
        <ComponentModel.Category("Extend - 初期化")> _
        Public Property ClearKeyDown() As Boolean
            Get
                ' Editable styles ignore this flag and let Back and Delete edit the text normally.
                Return _clearKeyDown
            End Get
            Set(value As Boolean)
                _clearKeyDown = value
            End Set
        End Property

        ''' <summary>
        ''' Assigned to SelectedValue when ClearType is UserSelect, so it must equal a value of the
        ''' ValueMember property. It is hidden from the designer and must be set in code.
        ''' </summary>
        Private _clearValue As Object = Nothing
        ''' <summary>
        ''' [ ClearTypeプロパティ = UserSelect ]が選択されており、自動でクリア処理が行われた場合に設定される文字です
        ''' </summary>
        <ComponentModel.Browsable(False)> _
        <ComponentModel.DefaultValue(GetType(Object), "Nothing")> _
        <ComponentModel.Description("[ ClearTypeプロパティ = UserSelect ]が選択されており、自動でクリア処理が行われた場合に設定される文字です")> _
        <ComponentModel.Category("Extend - 初期化")> _
        Public Property ClearValue() As Object
            Get
                ' Default Nothing; with UserSelect, a Nothing value is passed straight to
                ' SelectedValue.
                Return _clearValue
            End Get
            Set(value As Object)
                _clearValue = value
            End Set
        End Property

        ''' <summary>
        ''' Only DrawMultiColumn reads this flag. It is reached from OnDrawItem, which the ComboBox
        ''' raises only in an owner-draw DrawMode.
        ''' </summary>
        Private _isMultiColumn As Boolean = False
        ''' <summary>
        ''' マルチカラム表示を行う場合に設定します。
        ''' </summary>
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DefaultValue(False)> _
        <ComponentModel.Description("マルチカラムを使用する場合はTrueを指定します。このプロパティを使用する場合は、[ DrawMode = OwnerDrawFixed ]に設定してください")> _
        <ComponentModel.Category("Extend - マルチカラム")> _
        Public Property IsMultiColumn() As Boolean
            Get
                ' When False, DrawMultiColumn exits at once and the base drawing alone applies.
                Return _isMultiColumn
            End Get
            Set(value As Boolean)
                _isMultiColumn = value
            End Set
        End Property

        ''' <summary>
        ''' The four column settings are read in order 1 to 4. Drawing stops at the first one whose
        ''' DisplayMember is empty, so later settings are ignored after a gap.
        ''' </summary>
        Private _multiColumnSetting1 As New ComboMultiColumnSetting
        ''' <summary>
        ''' マルチカラムに関する設定(１)
        ''' </summary>
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Content)> _
        <ComponentModel.Description("マルチカラムを使用する場合の設定情報(１)です。１から順に設定してください")> _
        <ComponentModel.Category("Extend - マルチカラム")> _
        Public ReadOnly Property MultiColumnSetting1() As ComboMultiColumnSetting
            Get
                ' Its DisplayMember is also used by SelectedMultiColumnText1 and the MColumn1 link
                ' action.
                Return _multiColumnSetting1
            End Get
        End Property

        ''' <summary>
        ''' Second column; drawn only if column 1 has a DisplayMember.
        ''' </summary>
        Private _multiColumnSetting2 As New ComboMultiColumnSetting
        ''' <summary>
        ''' マルチカラムに関する設定(２)
        ''' </summary>
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Content)> _
        <ComponentModel.Description("マルチカラムを使用する場合の設定情報(２)です。１から順に設定してください")> _
        <ComponentModel.Category("Extend - マルチカラム")> _
        Public ReadOnly Property MultiColumnSetting2() As ComboMultiColumnSetting
            Get
                ' Also feeds SelectedMultiColumnText2 and the MColumn2 link action.
                Return _multiColumnSetting2
            End Get
        End Property

        ''' <summary>
        ''' Third column; drawn only if columns 1 and 2 are set.
        ''' </summary>
        Private _multiColumnSetting3 As New ComboMultiColumnSetting
        ''' <summary>
        ''' マルチカラムに関する設定(３)
        ''' </summary>
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Content)> _
        <ComponentModel.Description("マルチカラムを使用する場合の設定情報(３)です。１から順に設定してください")> _
        <ComponentModel.Category("Extend - マルチカラム")> _
        Public ReadOnly Property MultiColumnSetting3() As ComboMultiColumnSetting
            Get
                ' Also feeds SelectedMultiColumnText3 and the MColumn3 link action.
                Return _multiColumnSetting3
            End Get
        End Property

        ''' <summary>
        ''' Fourth column; the last one DrawMultiColumn considers.
        ''' </summary>
        Private _multiColumnSetting4 As New ComboMultiColumnSetting
        ''' <summary>
        ''' マルチカラムに関する設定(４)
        ''' </summary>
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Content)> _
        <ComponentModel.Description("マルチカラムを使用する場合の設定情報(４)です。１から順に設定してください")> _
        <ComponentModel.Category("Extend - マルチカラム")> _
        Public ReadOnly Property MultiColumnSetting4() As ComboMultiColumnSetting
            Get
                ' Also feeds SelectedMultiColumnText4 and the MColumn4 link action.
                Return _multiColumnSetting4
            End Get
        End Property

        ''' <summary>
        ''' WaitCursor changes the top-level control's cursor for the duration of the Enter/Tab
        ''' check and KeyPressEnter handlers; None leaves the cursor alone.
        ''' </summary>
        Private _enterKeyWaitAction As EnterKeyWaitActions = EnterKeyWaitActions.None
        ''' <summary>
        ''' Enterキーが押された場合に行う待ち合わせ動作を設定します。
        ''' </summary>
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DefaultValue(GetType(EnterKeyWaitActions), "None")> _
        <ComponentModel.Description("Enterキーが押された場合に行う待ち合わせ動作を設定します。" & vbCrLf & _
                                     "WaitCursor：マウスポインタを砂時計に変更")> _
        <ComponentModel.Category("Extend - 表示")> _
        Public Property EnterKeyWaitAction() As EnterKeyWaitActions
            Get
                ' Read at both the start and the end of Enter handling, so changing it inside a
                ' KeyPressEnter handler can leave the cursor unreset.
                Return _enterKeyWaitAction
            End Get
            Set(value As EnterKeyWaitActions)
                ' Any other value behaves like None in both EnterKeyWaitAction helpers.
                _enterKeyWaitAction = value
            End Set
        End Property

        ''' <summary>
        ''' Baseline index for UserModified in DropDownList style. The initial -1 means a selection
        ''' made before the first UserModifiedReset counts as a change.
        ''' </summary>
        Private _modifiedValueSelectedIndex As Integer = -1
        ''' <summary>
        ''' ユーザーによる変更があったかを判断するための初期内容
        ''' </summary>
        Private _modifiedValueText As String = ""

        ''' <summary>
        ''' UserSearch only raises UserControlSearch; EasySearch opens EasySearchWindow. Every other
        ''' value, including the default None, makes ControlSearchExcute throw a BaseException.
        ''' </summary>
        Private _controlSearchMode As ControlSearchModeList = ControlSearchModeList.None
        ''' <inheritdoc />
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DefaultValue(GetType(ControlSearchModeList), "None")> _
        <ComponentModel.Description("検索動作モードを取得／設定します。")> _
        <ComponentModel.Category("Extend - 検索")> _
        Public Property ControlSearchMode() As ControlSearchModeList Implements IControlSearch.ControlSearchMode
            Get
                ' Read inside ControlSearchExcute on each search.
                Return _controlSearchMode
            End Get
            Set(value As ControlSearchModeList)
                _controlSearchMode = value
            End Set
        End Property

        ''' <summary>
        ''' One parameter object is reused across searches. SearchDataSource is overwritten each
        ''' time, while result fields such as ResultSelectValue and IsSearchCancel are read back
        ''' after the dialog closes.
        ''' </summary>
        Private _easySearchParams As New EasySearchWindowParams
        ''' <inheritdoc />
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Content)> _
        <ComponentModel.Description("検索画面とのやり取りに使用するパラメータを設定してください。")> _
        <ComponentModel.Category("Extend - 検索")> _
        Public ReadOnly Property EasySearchParams() As EasySearchWindowParams Implements IControlSearch.EasySearchParams
            Get
                ' The designer fills this object's members; ControlSearchExcute then hands it to
                ' the dialog.
                Return _easySearchParams
            End Get
        End Property

        ''' <summary>
        ''' When True and the data source is an IList, the easy search receives a copy without
        ''' element 0, so a placeholder first row is not offered as a search result.
        ''' </summary>
        Private _searchDsRemoveTop As Boolean = False
        ''' <inheritdoc />
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DefaultValue(False)> _
        <ComponentModel.Description("簡易検索実行時コンボのデータソースをそのまま検索に使用する場合に先頭アイテムを除外するかを取得／設定します。先頭に[ すべて ]など検索に不要なものを挿入している場合に使用します。")> _
        <ComponentModel.Category("Extend - 検索")> _
        Public Property SearchDsRemoveTop() As Boolean
            Get
                ' Ignored when a ControlSearching handler supplies UseSearchDataSource.
                Return _searchDsRemoveTop
            End Get
            Set(value As Boolean)
                _searchDsRemoveTop = value
            End Set
        End Property

        ''' <summary>
        ''' Enables the save and restore paths. ControlValueRead runs at the end of ControlClear,
        ''' and ControlValueWrite runs on each ErrorCheck path that returns True, never on a failed
        ''' check.
        ''' </summary>
        Private _isControlValueManagement As Boolean = False
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DefaultValue(False)> _
        <ComponentModel.Description("コントロール内容(SelectedValue or Textプロパティ)を設定ファイルより復元／保存する場合はTrueを設定します。設定ファイルは、[ MyApplication.GetAppDataRoot ] + [ \NorrotoWestCoreControlValues.xml ]に保存されます。また、復元のタイミングはControlClear(クリア時)で行われ、保存のタイミングはErrorCheck(エラーチェック成功時)に行われます。")> _
        <ComponentModel.Category("Extend - 保存／復元")> _
        Public Property IsControlValueManagement As Boolean Implements IControlValueManagement.IsControlValueManagement
            Get
                ' Read in ControlClear and on each ErrorCheck path.
                Return _isControlValueManagement
            End Get
            Set(value As Boolean)
                _isControlValueManagement = value
            End Set
        End Property

        ''' <summary>
        ''' Passed through IControlValueManagement; the key scheme is chosen by the containing
        ''' form's ControlValueRead and ControlValueWrite, not here.
        ''' </summary>
        Private _controlValueAccessKey As ControlValueAccessKeyList = ControlValueAccessKeyList.UniqueKey
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DefaultValue(GetType(ControlValueAccessKeyList), "UniqueKey")> _
        <ComponentModel.Description("コントロール内容を設定ファイルに保存、復元する場合に使用するアクセスキーを設定してください。")> _
        <ComponentModel.Category("Extend - 保存／復元")> _
        Public Property ControlValueAccessKey As ControlValueAccessKeyList Implements IControlValueManagement.ControlValueAccessKey
            Get
                ' Returned as stored; this control applies no key logic itself.
                Return _controlValueAccessKey
            End Get
            Set(value As ControlValueAccessKeyList)
                _controlValueAccessKey = value
            End Set
        End Property

        ''' <summary>
        ''' Used by the form-side storage when ControlValueAccessKey is OriginalKey.
        ''' </summary>
        Private _controlValueOriginalKey As String = ""
        <ComponentModel.Browsable(True)> _
        <ComponentModel.DefaultValue("")> _
        <ComponentModel.Description("[ ControlValueAccessKey = OriginalKey ]とした場合は、ここで使用するキー文字列を設定してください。ここで指定されたキー文字列で設定が保存されるので複数のコントロールで保存内容を共有できます。")> _
        <ComponentModel.Category("Extend - 保存／復元")> _
        Public Property ControlValueOriginalKey As String Implements IControlValueManagement.ControlValueOriginalKey
            Get
                Return _controlValueOriginalKey
            End Get
            Set(value As String)
                ' An empty string is stored as is; what an empty key means is decided by the
                ' form's storage code.
                _controlValueOriginalKey = value
            End Set
        End Property
#End Region

        ''' <inheritdoc />
        <ComponentModel.Browsable(False)> _
        Public ReadOnly Property UserModified As Boolean Implements IUserModified.UserModified
            Get
                ' A disabled or hidden control always reports no user change, whatever its
                ' contents.
                If (Enabled = False OrElse Visible = False) Then
                    Return False
                ElseIf (Me.DropDownStyle = ComboBoxStyle.DropDownList) Then
                    ' DropDownList compares only the selected index against the baseline taken in
                    ' UserModifiedReset. Example: baseline 2 and current 2 gives False; current 0
                    ' gives True.
                    If (Me.SelectedIndex <> _modifiedValueSelectedIndex) Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    ' Editable styles compare the formatted Text, which is the same getter
                    ' UserModifiedReset stored, so formatting does not by itself count as a
                    ' change.
                    If (Me.Text = _modifiedValueText) Then
                        Return False
                    Else
                        Return True
                    End If
                End If
            End Get
        End Property

        ''' <inheritdoc />
        Public Sub ClearErrorItem() Implements IInputError.ClearErrorItem
            ' A new instance rather than a cleared one, so earlier references to ErrorInfo keep
            ' their messages.
            _errorInfo = New InputErrorInfo
            ' Removes the icon from the form's shared error provider; MyForm requires the control
            ' to be on a FormExBase.
            MyForm.MyErrProvider.SetError(Me, "")
        End Sub

        ''' <inheritdoc />
        Public Function ErrorCheck() As Boolean Implements IInputError.ErrorCheck
            ' Old messages are dropped first, so only this run's errors are ever shown.
            ClearErrorItem()
            ' When SharedControl decides no automatic check is needed, the value is still saved
            ' and True is returned, but ErrorCheckResult is not raised on this path.
            If (SharedControl.IsNeedControlAutoCheck(Me, ErrorSetting) = False) Then
                If (IsControlValueManagement) Then
                    ControlValueWrite()
                End If
                Return True
            End If
            Dim e As New ErrorCheckingEventArgs
            ' Handlers can set Cancel to skip every built-in and custom check; the value is then
            ' saved and the result event raised as a success.
            RaiseEvent ErrorChecking(Me, e)
            If (e.Cancel) Then
                If (IsControlValueManagement) Then
                    ControlValueWrite()
                End If
                RaiseEvent ErrorCheckResult(Me, New ErrorCheckResultEventArgs(Me))
                Return True
            End If
            ' An unselected DropDownList with no required rule is valid as it stands. It returns
            ' True before MyErrorCheck and ErrorChecked run.
            If (DropDownStyle = ComboBoxStyle.DropDownList) Then
                If (Me.MustInputType = MustInputTypeList.None) Then
                    ' Example: MustInputType None and SelectedIndex -1 gives an immediate True;
                    ' SelectedIndex 0 continues to MyErrorCheck.
                    If (MyBase.SelectedIndex = -1) Then
                        If (IsControlValueManagement) Then
                            ControlValueWrite()
                        End If
                        RaiseEvent ErrorCheckResult(Me, New ErrorCheckResultEventArgs(Me))
                        Return True
                    End If
                End If
            Else
                ' For editable styles, empty text with no required rule passes at once.
                ' Character-type checks such as Number are therefore never applied to an empty
                ' box.
                If (MustInputType = MustInputTypeList.None) Then
                    If (MyBase.Text = "") Then
                        If (IsControlValueManagement) Then
                            ControlValueWrite()
                        End If
                        RaiseEvent ErrorCheckResult(Me, New ErrorCheckResultEventArgs(Me))
                        Return True
                    End If
                End If
            End If
            ' MyErrorCheck has already set the provider message through SetErrorItem; failure
            ' skips ErrorChecked and does not save the value.
            If (MyErrorCheck() = False) Then
                RaiseEvent ErrorCheckResult(Me, New ErrorCheckResultEventArgs(Me))
                Return False
            End If

            ' ErrorChecked is raised only after the built-in checks pass. Messages that handlers
            ' add are placed on the error provider before ErrorCheckResult is raised.
            Dim eChecked As New ErrorCheckedEventArgs
            RaiseEvent ErrorChecked(Me, eChecked)

            ' Each handler-supplied message is added to _errorInfo, and all of them appear
            ' together, separated by line breaks.
            If (eChecked.ErrorMessage.Count > 0) Then
                For Each msg As String In eChecked.ErrorMessage
                    _errorInfo.AddError(msg)
                Next
                ' Shown before ErrorCheckResult so that result handlers see the provider already
                ' set.
                MyForm.MyErrProvider.SetError(Me, _errorInfo.ToString(vbCrLf), _errorProviderSetting)
                RaiseEvent ErrorCheckResult(Me, New ErrorCheckResultEventArgs(Me))
                Return False
            End If
            ' Saving happens only here on the full-check path, after both built-in and handler
            ' checks have passed.
            If (IsControlValueManagement) Then
                ControlValueWrite()
            End If
            ' Raised on success as well as failure, so handlers always get exactly one result
            ' notification per completed check.
            RaiseEvent ErrorCheckResult(Me, New ErrorCheckResultEventArgs(Me))
            Return True
        End Function

        ''' <inheritdoc />
        Public Sub ControlClear() Implements IControlClear.ControlClear
            ' Errors are cleared before ControlClearing, so they disappear even if a handler then
            ' cancels the clear.
            ClearErrorItem()
            Dim e As New ControlClearingEventArgs
            RaiseEvent ControlClearing(Me, e)
            ' A cancelled clear skips the reset, the restore of saved values and the
            ' ControlCleared event.
            If (e.Cancel = True) Then
                Exit Sub
            End If
            If (IsControlClear) Then
                Select Case _clearTypeList
                    Case ClearTypeList.TopItem
                        ' With at least one item the first is selected; with none the index goes
                        ' to -1.
                        If (Items.Count >= 1) Then
                            SelectedIndex = 0
                        Else
                            SelectedIndex = -1
                        End If
                    Case ClearTypeList.UnSelect
                        ' Steps through index 0 when items exist, then sets -1, so the control
                        ' ends unselected even if a first item is present.
                        If (Items.Count > 0) Then
                            SelectedIndex = 0
                        End If
                        SelectedIndex = -1
                        ' Editable styles also empty their typed text. Writing MyBase.Text
                        ' bypasses AutoFormatSetText, so no format events fire.
                        If (DropDownStyle <> ComboBoxStyle.DropDownList) Then
                            MyBase.Text = ""
                        End If
                    Case ClearTypeList.UserSelect
                        ' Relies on the ValueMember mapping; a value that matches no item leaves
                        ' the selection as the base ComboBox decides.
                        Me.SelectedValue = _clearValue
                End Select
            End If
            ' Restoring after the reset means a stored value overrides the cleared default.
            If (IsControlValueManagement) Then
                ControlValueRead()
            End If
            ' Raised after any restore, so handlers see the final cleared or restored state.
            RaiseEvent ControlCleared(Me, New ControlClearedEventArgs)
        End Sub

        ''' <inheritdoc />
        Public Sub UserModifiedReset() Implements IUserModified.UserModifiedReset
            ' Records the current state as the baseline that UserModified compares against; it is
            ' usually called after loading data.
            _modifiedValueSelectedIndex = SelectedIndex
            ' Stores the formatted Text so the comparison in UserModified uses the same form.
            _modifiedValueText = Text
        End Sub

        ''' <inheritdoc/>
        Public Function IsValueMember(key As Object) As Boolean
            ' The map is Nothing until CreateValueMember has run with at least one item and a
            ' non-empty ValueMember; until then every key reports False.
            If (_findIndexValueMember Is Nothing) Then
                Return False
            End If
            ' The Dictionary uses each key's own Equals and GetHashCode, so a String key matches
            ' only String values. Example: "1" does not find an integer 1.
            Return _findIndexValueMember.ContainsKey(key)
        End Function

        ''' <inheritdoc/>
        Public Function GetValueMemberIndex(key As Object) As Integer
            ' Returns -1 for an unknown key, the same value ComboBox uses for no selection.
            If (IsValueMember(key) = False) Then
                Return -1
            End If
            ' The stored index is the item's position in Items at the time the map was built.
            Return _findIndexValueMember.Item(key)
        End Function

        ''' <inheritdoc/>
        Public Function GetValueMemberItem(key As Object) As Object
            ' Returns Nothing for an unknown key rather than throwing.
            If (IsValueMember(key) = False) Then
                Return Nothing
            End If
            ' Indexes Items with the mapped position, so the map must be rebuilt whenever the
            ' items change.
            Return Items(_findIndexValueMember.Item(key))
        End Function

        ''' <inheritdoc/>
        Public Function GetValueMemberDisplayMember(key As Object) As String
            ' An unknown key gives an empty string.
            If (IsValueMember(key) = False) Then
                Return ""
            End If
            ' DirectCast requires the DisplayMember property value to be a String at run time; any
            ' other type throws.
            Return DirectCast(SharedReflection.GetProperty(Items(_findIndexValueMember.Item(key)), Me.DisplayMember), String)
        End Function

        ''' <inheritdoc />
        Public Function SelectedMultiColumnText1() As String
            ' Returns "" when nothing is selected, or when the top item is selected under
            ' TopIndexError; see SelectedItemText.
            Return SelectedItemText(MultiColumnSetting1.DisplayMember)
        End Function

        ''' <inheritdoc />
        Public Function SelectedMultiColumnText2() As String
            ' Same rules as column 1, using MultiColumnSetting2.
            Return SelectedItemText(MultiColumnSetting2.DisplayMember)
        End Function

        ''' <inheritdoc />
        Public Function SelectedMultiColumnText3() As String
            ' Same rules, using MultiColumnSetting3.
            Return SelectedItemText(MultiColumnSetting3.DisplayMember)
        End Function

        ''' <inheritdoc />
        Public Function SelectedMultiColumnText4() As String
            ' Same rules, using MultiColumnSetting4.
            Return SelectedItemText(MultiColumnSetting4.DisplayMember)
        End Function

        ''' <inheritdoc />
        Public Sub ControlSearchExcute() Implements IControlSearch.ControlSearchExcute
            ' The wait cursor is reset in Finally. That also covers the early Exit Sub for
            ' UserSearch and the exception thrown for unsupported modes.
            Cursor.Current = Cursors.WaitCursor
            Try
                ' In UserSearch mode the handler does all the work; ControlSearching and
                ' ControlSearched are not raised.
                If (_controlSearchMode = ControlSearchModeList.UserSearch) Then
                    Dim eUsearch As New UserControlSearchEventArgs
                    RaiseEvent UserControlSearch(Me, eUsearch)
                    Exit Sub
                End If
                Dim e As New ControlSearchingEventArgs
                ' Raised before the mode check, so handlers can supply UseSearchDataSource and
                ' thereby replace the combo's own DataSource.
                RaiseEvent ControlSearching(Me, e)
                Select Case _controlSearchMode
                    Case ControlSearchModeList.EasySearch
                        Using f As New EasySearchWindow
                            If (e.UseSearchDataSource Is Nothing) Then
                                ' By default the search lists exactly what the combo is bound to.
                                _easySearchParams.SearchDataSource = DataSource
                                '条件によっては所定の仕様では検索一覧が作成できないためコントロール側で編集を行う
                                If ((_searchDsRemoveTop = True) AndAlso (DataSource IsNot Nothing) AndAlso ((TypeOf DataSource Is IList))) Then
                                    Dim il As IList
                                    il = CType(DataSource, IList)
                                    ' Example: a list of ["All", A, B] becomes [A, B]; a one-item
                                    ' list becomes an empty list. A BindingSource also implements
                                    ' IList, so it is trimmed the same way.
                                    If (il.Count >= 1) Then
                                        Dim searchList As New List(Of Object)
                                        ' Starts at 1 to leave out the first element; the original
                                        ' list is not modified.
                                        For i As Integer = 1 To il.Count - 1
                                            searchList.Add(il.Item(i))
                                        Next
                                        _easySearchParams.SearchDataSource = searchList
                                    End If
                                End If
                            Else
                                _easySearchParams.SearchDataSource = e.UseSearchDataSource
                            End If
                            ' The shared parameter object carries the data source in and the
                            ' result and cancel flag out.
                            f.EsParams = _easySearchParams
                            ' Modal, and owned by the containing form, so the code below runs only
                            ' after the dialog closes.
                            f.ShowDialog(FindForm)
                            ' The result is applied through SelectedValue in either style.
                            ' ErrorCheck then updates the error provider for the new selection;
                            ' its return value is not used.
                            If (_easySearchParams.IsSearchCancel = False) Then
                                If (DropDownStyle = ComboBoxStyle.DropDownList) Then
                                    SelectedValue = _easySearchParams.ResultSelectValue
                                Else
                                    SelectedValue = _easySearchParams.ResultSelectValue
                                End If
                                ErrorCheck()
                            End If
                            ' Raised whether or not the user cancelled, so handlers must check
                            ' IsSearchCancel on the parameters.
                            Dim eCh As New ControlSearchedEventArgs(_easySearchParams)
                            RaiseEvent ControlSearched(Me, eCh)
                        End Using
                    Case Else
                        ' Reached for None and any mode other than EasySearch or UserSearch.
                        Throw New BaseException("ComboBox.ControlSearchModeには[ " & _controlSearchMode.ToString & "] は使用できません。", False)
                End Select
            Finally
                ' Resets to the default cursor, not to whatever cursor was shown before the
                ' search.
                Cursor.Current = Cursors.Default
            End Try
        End Sub

        ''' <inheritdoc cref="IControlSearch.SearchIconClickAddHandler" />
        Protected Friend Sub SearchIconClickAddHandler(ctl As LabelExBase) Implements IControlSearch.SearchIconClickAddHandler
            ' Each call adds another subscription, so calling it twice for the same label runs the
            ' search twice per click.
            AddHandler ctl.SearchIconClick, AddressOf CallSearchIconClick
        End Sub

        ''' <inheritdoc cref="IControlSearch.CallSearchIconClick" />
        Public Sub CallSearchIconClick(sender As Object, e As SearchIconClickEventArgs) Implements IControlSearch.CallSearchIconClick
            ' Clicks are ignored while the combo is disabled or hidden.
            If (Enabled = False OrElse Visible = False) Then
                Exit Sub
            End If
            ' When one icon serves several search controls, only the control that currently has
            ' focus responds.
            If ((e.isManySearchControl = True) AndAlso (FindForm.ActiveControl.Equals(Me) = False)) Then
                Exit Sub
            End If
            ' With a dedicated icon, focus moves here first so that the search result and its
            ' error check apply to the visible target.
            If (FindForm.ActiveControl.Equals(Me) = False) Then
                Me.Focus()
            End If
            ControlSearchExcute()
        End Sub

        ''' <inheritdoc />
        Public Sub ControlValueRead() Implements IControlValueManagement.ControlValueRead
            ' The containing FormExBase looks up the stored string for this control; Nothing means
            ' no value was stored and the current state is kept.
            Dim text As String = MyForm.ControlValueRead(Me)
            If (text Is Nothing) Then
                Exit Sub
            End If
            If (DropDownStyle = ComboBoxStyle.DropDownList) Then
                ' Only a stored string that matches a ValueMember key exactly is applied, so a
                ' stale or unknown value leaves the selection unchanged.
                If (IsValueMember(text) = True) Then
                    SelectedValue = text
                End If
            Else
                ' Editable styles take the stored text through the overloaded Text setter, so
                ' AutoFormatSetText formats it.
                Me.Text = text
            End If
        End Sub

        ''' <inheritdoc />
        Public Sub ControlValueWrite() Implements IControlValueManagement.ControlValueWrite
            ' DropDownList saves SelectedValue as a string. With no selected value nothing is
            ' written, and the previously stored entry remains.
            If (DropDownStyle = ComboBoxStyle.DropDownList) Then
                If (Me.SelectedValue Is Nothing = False) Then
                    MyForm.ControlValueWrite(Me, Me.SelectedValue.ToString)
                End If
            Else
                ' Editable styles save the formatted Text, which is what ControlValueRead later
                ' feeds back through the setter.
                MyForm.ControlValueWrite(Me, Me.Text)
            End If
        End Sub

        ''' <summary>
        ''' 入力されたテキストの取得／設定を行います。AutoFormat設定により内容が変換されます。
        ''' </summary>
        Public Overloads Property Text() As String
            Get
                ' Overloads hides the base member, so only callers typed as ComboBoxExBase get
                ' formatted text; internal code uses MyBase.Text when it needs the raw value.
                Return AutoFormatGetText()
            End Get
            Set(value As String)
                ' Every assignment through this property passes through AutoFormatSetText, which
                ' can raise the UserFormat events.
                MyBase.Text = AutoFormatSetText(value)
            End Set
        End Property

        ''' <summary>
        ''' 入力可能な最大文字数を設定します。初期値は0です。<br />
        ''' AutoFormatにより桁数が変わる場合はそのたび自動的にベース桁数に変換されます。<br />
        ''' 見た目上の桁数と実桁数の変換などは画面表示やこのプロパティの取得／設定内容でMaxLengthの編集には反映されません。
        ''' </summary>
        Public Overloads Property MaxLength() As Integer
            Get
                ' Returns the base limit, which AutoFormatLeave may have raised to 32767 for
                ' UserFormat while focus is away.
                Return MyBase.MaxLength
            End Get
            Set(value As Integer)
                ' Both values are set so that GetEditMaxLength can restore the editing limit after
                ' AutoFormatLeave has widened the base value.
                MyBase.MaxLength = value
                ' Kept only when the limit is set through this property; setting MyBase.MaxLength
                ' directly does not update it.
                _baseMaxLength = value
            End Set
        End Property

        ''' <summary>
        ''' KeyDownイベント
        ''' </summary>
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            ' Runs before the base handler, so the clear happens before KeyDown subscribers,
            ' including the F4 handler at the end of the class, see the key.
            If ((Not DesignMode) AndAlso (_clearKeyDown = True) AndAlso (DropDownStyle = ComboBoxStyle.DropDownList)) Then
                If (e.KeyData = Keys.Back Or e.KeyData = Keys.Delete) Then
                    ControlClear()
                End If
            End If
            MyBase.OnKeyDown(e)
            ' While autocomplete is active, Enter and Tab are forwarded to OnKeyPress by hand so
            ' that the check and focus-move logic also run in that mode.
            If ((Not DesignMode) AndAlso (MyBase.AutoCompleteMode <> AutoCompleteMode.None)) Then
                If ((e.KeyCode = Keys.Enter) OrElse (e.KeyCode = Keys.Tab)) Then
                    ' The key code becomes the character code. Example: Keys.Enter is 13 and
                    ' yields a carriage return, and Keys.Tab is 9 and yields a tab, which is what
                    ' IsKeyPressEnterOrTabKey then tests.
                    OnKeyPress(New KeyPressEventArgs(ChrW(CInt(e.KeyCode))))
                End If
            End If
        End Sub

        ''' <summary>
        ''' KeyPressイベント
        ''' </summary>
        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            ' In the designer every custom step is skipped and only the base handler runs.
            If (DesignMode = True) Then
                GoTo MySkip
            End If
            ' Reset on every key so that a skip flag left from an earlier Enter does not suppress
            ' the next validation.
            _isCancelValidateCheck = False
            ' When the byte-length helper reports the key should be dropped, the method returns
            ' without calling the base handler, so KeyPress subscribers never see that key.
            If (Me.MaxLength > 0) AndAlso (SharedControl.MaxLengthSJisKeyPress(MyBase.Text, Me.MaxLength, Me.SelectedText, e, _isMaxLengthSJis) = True) Then
                Exit Sub
            End If
            ' Case conversion runs before the type filter. Example: with AutoCast Upper and
            ' UpperNarrowChar, typing 'a' becomes 'A' and is then accepted.
            AutoCastKeyPress(e)
            ' A rejected character is marked handled and is never inserted.
            If (ErrorCheckKeyPress(e) = True) Then
                e.Handled = True
                Exit Sub
            End If
            ' Enter and Tab both count as confirm keys; Tab reaches here only when IsControlTabKey
            ' has made it an input key.
            If (SharedControl.IsKeyPressEnterOrTabKey(e) = True) Then
                EnterKeyWaitActionStart()
                Try
                    ' A failed check keeps focus in the control and swallows the key; the Finally
                    ' block still restores the cursor.
                    If (ErrorCheckByControl() = False) Then
                        e.Handled = True
                        Exit Sub
                    End If
                    Dim evt As New KeyPressEnterEventArgs
                    ' Raised only after the checks pass; handlers can set MoveCancel to keep focus
                    ' here.
                    RaiseEvent KeyPressEnter(Me, evt)
                    ' When focus movement is off, the key continues to the base handler after the
                    ' cursor is restored.
                    If (_myControlSetting.IsMoveEnterKey = True) Then
                        If (evt.MoveCancel = False) Then
                            ' Set before the focus change, because SelectNextControl fires
                            ' Validating and this flag makes OnValidating skip a second identical
                            ' check.
                            _isCancelValidateCheck = True
                            ' Holding Shift reverses the direction, so Shift+Enter or Shift+Tab
                            ' moves to the previous control.
                            FindForm.SelectNextControl(Me, (My.Computer.Keyboard.ShiftKeyDown = False), True, True, True)
                        End If
                        ' The key is consumed even when MoveCancel kept focus, so no beep or tab
                        ' character reaches the base control.
                        e.Handled = True
                        SharedControl.EnterKeyMoveClick(FindForm)
                        Exit Sub
                    End If
                Finally
                    EnterKeyWaitActionEnd()
                End Try
            End If
' Reached in the designer, for ordinary accepted keys, and for Enter/Tab when IsMoveEnterKey is
' off.
MySkip:
            MyBase.OnKeyPress(e)
        End Sub

        ''' <summary>
        ''' Validateイベント
        ''' </summary>
        Protected Overloads Overrides Sub OnValidating(e As System.ComponentModel.CancelEventArgs)
            Try
                If (DesignMode = False) Then
                    ' Skipped when automatic validation is off, when SharedControl reports
                    ' validation suspended for this control, or when the Enter/Tab path has just
                    ' run the same check.
                    If ((_isErrorCheckValidate = True) AndAlso (SharedControl.GetSuspendCheckValidate(Me) = False) AndAlso (_isCancelValidateCheck = False)) Then
                        ' The result does not touch e.Cancel; the check only updates the error
                        ' provider, the selection and linked controls.
                        ErrorCheckByControl()
                    End If
                End If
                MyBase.OnValidating(e)
            Finally
                ' Cleared in Finally so the skip flag covers only the single Validating that
                ' follows an Enter/Tab move.
                _isCancelValidateCheck = False
            End Try
        End Sub

        ''' <summary>
        ''' DrawItemイベント
        ''' </summary>
        Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
            If (DesignMode = False) Then
                ' Custom drawing happens before the base event, so DrawItem subscribers can paint
                ' over it.
                DrawMultiColumn(e)
            End If
            MyBase.OnDrawItem(e)
        End Sub

        ''' <summary>
        ''' TextChangedイベント
        ''' </summary>
        Protected Overrides Sub OnTextChanged(e As EventArgs)
            If (DesignMode = False) Then
                ' Both helpers assign MyBase.Text only when something must change. Each assignment
                ' re-enters this method, and the second pass finds nothing to do, which ends the
                ' recursion.
                MaxLengthTextChanged()
                AutoCastTextChanged()
            End If
            MyBase.OnTextChanged(e)
        End Sub

        ''' <summary>
        ''' Enterイベント
        ''' </summary>
        Protected Overrides Sub OnEnter(e As EventArgs)
            If (DesignMode = False) Then
                ' Converts the display form to the editable form before Enter subscribers run.
                AutoFormatEnter()
            End If
            MyBase.OnEnter(e)
        End Sub

        ''' <summary>
        ''' Leaveイベント
        ''' </summary>
        Protected Overrides Sub OnLeave(e As EventArgs)
            If (DesignMode = False) Then
                ' Formatting runs first, so the list lookup below sees the final text. Example:
                ' ValueMember strings such as "001", PadZero with MaxLength 3 and typed "1": Leave
                ' pads this to "001", IsValueMember finds it, and that item is selected.
                AutoFormatLeave()
                If ((DropDownStyle <> ComboBoxStyle.DropDownList) AndAlso (MyBase.Text.Length <> 0) AndAlso (IsValueMember(Me.Text) = True)) Then
                    Me.SelectedValue = Text
                End If
                ' Links are refreshed on Leave even without a selection change, so linked controls
                ' catch typed text that matched an item.
                ChangeItemLinkAction()
            End If
            MyBase.OnLeave(e)
        End Sub

        ''' <summary>
        ''' DataSourceChangedイベント
        ''' </summary>
        Protected Overrides Sub OnDataSourceChanged(e As EventArgs)
            ' The old map is dropped before the base event, so handlers never see indexes from the
            ' previous source.
            _findIndexValueMember = Nothing
            MyBase.OnDataSourceChanged(e)
            If (DesignMode = True) Then
                Exit Sub
            End If
            If (DataSource Is Nothing) Then
                ' Assigning Nothing to the WithEvents field also detaches the handler from the
                ' previous BindingSource.
                _myBindindSource = Nothing
                Exit Sub
            End If
            If (TypeOf DataSource Is BindingSource) Then
                ' A BindingSource is kept so that a later change of its own DataSource, which does
                ' not change the combo's DataSource, still rebuilds the map.
                _myBindindSource = CType(DataSource, BindingSource)
                CreateValueMember()
                Exit Sub
            End If
            _myBindindSource = Nothing
            ' The map reflects ValueMember as it is at this moment; it is rebuilt only here and on
            ' the BindingSource event.
            CreateValueMember()
        End Sub

        ''' <summary>
        ''' SelectedIndexChangedイベント
        ''' </summary>
        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            If (DesignMode = False) Then
                ' Linked controls are updated before SelectedIndexChanged subscribers run, so
                ' those handlers see the linked values already refreshed.
                ChangeItemLinkAction()
            End If
            MyBase.OnSelectedIndexChanged(e)
        End Sub

        ''' <summary>
        ''' PreviewKeyDononイベント
        ''' </summary>
        ''' <param name="e">K:イベント引数</param>
        Protected Overrides Sub OnPreviewKeyDown(e As PreviewKeyDownEventArgs)
            If ((DesignMode = False) AndAlso (_isControlTabKey = True) AndAlso (e.KeyCode = Keys.Tab)) Then
                ' Marking Tab as an input key keeps it from moving focus before KeyDown and
                ' KeyPress can run the check.
                e.IsInputKey = True
            End If
            MyBase.OnPreviewKeyDown(e)
        End Sub

        ''' <summary>
        ''' Text編集時のMaxLengthチェック処理
        ''' </summary>
        Private Function MaxLengthTextChanged() As Boolean
            ' A DropDownList cannot hold free text, so there is nothing to truncate.
            If (DropDownStyle = ComboBoxStyle.DropDownList) Then
                Return False
            End If
            ' Without byte-based limiting the base character-count MaxLength is the only limit.
            If (_isMaxLengthSJis = False) Then
                Return False
            End If
            ' MaxLength here is the overloaded property, which returns the base value; 0 means no
            ' limit.
            If ((MaxLength > 0) AndAlso (SharedString.GetByteCountUni(MyBase.Text) > MaxLength)) Then
                Dim currentSelectBegin As Integer = SelectionStart
                ' The text is truncated to MaxLength by SharedString's byte-based cut and is
                ' assigned to MyBase.Text to avoid the format setter.
                MyBase.Text = SharedString.ByteSubStringUni(MyBase.Text, MaxLength)
                ' The caret is kept where it was, or clamped. Example: MaxLength 4 with the caret
                ' at 6 puts it at 4; a caret at 2 stays at 2.
                If (0 <= currentSelectBegin And currentSelectBegin <= MaxLength) Then
                    SelectionStart = currentSelectBegin
                Else
                    SelectionStart = MaxLength
                End If
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' OnKeyPress内で行うエラーチェック
        ''' </summary>
        Private Function ErrorCheckKeyPress(e As KeyPressEventArgs) As Boolean
            ' Returns True to reject the key; None accepts every key.
            If (_errorCheckType = ErrorCheckTypeList.None) Then
                Return False
            End If
            ' Keys that SharedControl classifies as system keys, such as editing keys, always pass
            ' so that the text stays editable.
            If (SharedControl.IsKeyPressSystemKey(e) = True) Then
                Return False
            End If
            Dim errChar As String = e.KeyChar.ToString
            Select Case _errorCheckType
                Case ErrorCheckTypeList.Number
                    ' The single character is tested with the same IsNumber used for the whole
                    ' text.
                    If (SharedCheck.IsNumber(errChar) = False) Then
                        Return True
                    End If
                Case ErrorCheckTypeList.Numeric
                    ' Only the ASCII digits 0 to 9 are accepted here. The position of '-' or '.'
                    ' is not checked per key; MyErrorCheck checks the whole value later.
                    If (System.Text.RegularExpressions.Regex.IsMatch(errChar, "^[0-9]$") = True) Then Exit Select
                    If ((_isNumericMinus = True) AndAlso (errChar = "-")) Then Exit Select
                    ' Example: MaxNumericSyosu 0 rejects '.', and 2 accepts it.
                    If ((_maxNumericSyosu > 0) AndAlso (errChar = ".")) Then Exit Select
                    Return True
                Case ErrorCheckTypeList.NarrowChar
                    ' A copy is passed to SharedCheck. If the call changes it, the pressed key is
                    ' replaced with the changed character below.
                    Dim canSetChar As String = "" & errChar
                    If (SharedCheck.IsNarrowChar(canSetChar) = False) Then
                        Return True
                    End If
                    If (errChar <> canSetChar) Then
                        ' Char.Parse needs exactly one character, so the replacement must stay a
                        ' single character.
                        e.KeyChar = Char.Parse(canSetChar)
                    End If
                Case ErrorCheckTypeList.WideChar
                    ' Same replace-if-changed scheme as NarrowChar, with the wide-character test.
                    Dim canSetChar2 As String = "" & errChar
                    If (SharedCheck.IsWideChar(canSetChar2) = False) Then
                        Return True
                    End If
                    If (errChar <> canSetChar2) Then
                        e.KeyChar = Char.Parse(canSetChar2)
                    End If
                Case ErrorCheckTypeList.LowerNarrowChar
                    Dim canSetChar3 As String = "" & errChar
                    ' Both tests are evaluated; the key must be narrow and lowercase to pass.
                    If ((SharedCheck.IsNarrowChar(canSetChar3) = False) Or (SharedCheck.IsLowerChar(canSetChar3) = False)) Then
                        Return True
                    End If
                    If (errChar <> canSetChar3) Then
                        e.KeyChar = Char.Parse(canSetChar3)
                    End If
                Case ErrorCheckTypeList.UpperNarrowChar
                    Dim canSetChar4 As String = "" & errChar
                    ' Both tests are evaluated; the key must be narrow and uppercase to pass.
                    If ((SharedCheck.IsNarrowChar(canSetChar4) = False) Or (SharedCheck.IsUpperChar(canSetChar4) = False)) Then
                        Return True
                    End If
                    If (errChar <> canSetChar4) Then
                        e.KeyChar = Char.Parse(canSetChar4)
                    End If
            End Select
            ' Reached for accepted keys and for modes with no per-key rule.
            Return False
        End Function

        ''' <summary>
        ''' コントロール内で行う入力チェック
        ''' </summary>
        Private Function MyErrorCheck() As Boolean
            ' The mismatch test runs first, so with UnMatchListError on, unmatched typed text
            ' reports that message even when a required rule is also set.
            If (DropDownStyle <> ComboBoxStyle.DropDownList) Then
                If ((_unMatchListError = True) AndAlso (MyBase.Text <> "") AndAlso (MyBase.SelectedIndex = -1)) Then
                    SetErrorItem(MyForm.MyErrMessage.ErrMsgUnMatchComboList)
                    Return False
                End If
            End If
            If (MustInputType <> MustInputTypeList.None) Then
                ' MustSelectIndex chooses among three messages: unselected DropDownList means must
                ' select, empty editable text means must input, and other unmatched text means
                ' unmatched list.
                If (MustInputType = MustInputTypeList.MustSelectIndex) Then
                    If (MyBase.SelectedIndex = -1) Then
                        If (DropDownStyle = ComboBoxStyle.DropDownList) Then
                            SetErrorItem(MyForm.MyErrMessage.ErrMsgMustSelect)
                        Else
                            If (MyBase.Text = "") Then
                                SetErrorItem(MyForm.MyErrMessage.ErrMsgMustInput)
                            Else
                                'mustInputTypeList = MustInpu...の場合リストとは異なる内容が入力されている場合
                                SetErrorItem(MyForm.MyErrMessage.ErrMsgUnMatchComboList)
                            End If
                        End If
                        ' Each branch above has set exactly one message, so at most one built-in
                        ' error is ever shown.
                        Return False
                    End If
                ElseIf (MustInputType = MustInputTypeList.MustInputText) Then
                    ' Only requires some text; it does not require a match with the list.
                    If (MyBase.Text = "") Then
                        SetErrorItem(MyForm.MyErrMessage.ErrMsgMustInput)
                        Return False
                    End If
                ElseIf (MustInputType = MustInputTypeList.TopIndexError) Then
                    ' Treats index 0 as a placeholder. Both 0 and -1 fail, and 1 or higher passes.
                    If (MyBase.SelectedIndex <= 0) Then
                        SetErrorItem(MyForm.MyErrMessage.ErrMsgMustSelect)
                        Return False
                    End If
                End If
            End If
            ' Content checks apply only to editable styles and use the formatted Text, so zero
            ' padding is part of what is checked.
            If (DropDownStyle <> ComboBoxStyle.DropDownList) Then
                Dim errMsg As String = Me.Text
                Select Case _errorCheckType
                    Case ErrorCheckTypeList.Number
                        If (SharedCheck.IsNumber(errMsg) = False) Then
                            SetErrorItem(MyForm.MyErrMessage.ErrMsgNumberOnly)
                            Return False
                        End If
                    Case ErrorCheckTypeList.Numeric
                        If (SharedCheck.IsNumeric(errMsg, _isNumericMinus, _maxNumericSeisu, _maxNumericSyosu) = False) Then
                            ' The message template's placeholders are filled in. Example:
                            ' MaxNumericSeisu 5 and MaxNumericSyosu 2 turn $param1$ into "5" and
                            ' $param2$ into "2"; $param3$ gets one of two fixed phrases depending
                            ' on IsNumericMinus.
                            Dim str As String = MyForm.MyErrMessage.ErrMsgNumericOnly
                            str = str.Replace("$param1$", _maxNumericSeisu.ToString)
                            str = str.Replace("$param2$", _maxNumericSyosu.ToString)
                            If (_isNumericMinus = True) Then
                                str = str.Replace("$param3$", "入力可能")
                            Else
                                str = str.Replace("$param3$", "入力不可")
                            End If
                            SetErrorItem(str)
                            Return False
                        End If
                    Case ErrorCheckTypeList.NarrowChar
                        ' Checks the whole text rather than a single key, which covers pasted
                        ' input the key filter never saw.
                        If (SharedCheck.IsNarrowChar(errMsg) = False) Then
                            SetErrorItem(MyForm.MyErrMessage.ErrMsgNarrowCharOnly)
                            Return False
                        End If
                    Case ErrorCheckTypeList.WideChar
                        If (SharedCheck.IsWideChar(errMsg) = False) Then
                            SetErrorItem(MyForm.MyErrMessage.ErrMsgWideCharOnly)
                            Return False
                        End If
                    Case ErrorCheckTypeList.LowerNarrowChar
                        ' Both tests are evaluated over the whole text.
                        If ((SharedCheck.IsNarrowChar(errMsg) = False) Or (SharedCheck.IsLowerChar(errMsg) = False)) Then
                            SetErrorItem(MyForm.MyErrMessage.ErrMsgLowerNarrowCharOnly)
                            Return False
                        End If
                    Case ErrorCheckTypeList.UpperNarrowChar
                        ' Both tests are evaluated over the whole text.
                        If ((SharedCheck.IsNarrowChar(errMsg) = False) Or (SharedCheck.IsUpperChar(errMsg) = False)) Then
                            SetErrorItem(MyForm.MyErrMessage.ErrMsgUpperNarrowCharOnly)
                            Return False
                        End If
                End Select
            End If
            ' True only when no check above set an error.
            Return True
        End Function

        ''' <summary>
        ''' Requires the control to sit on a form, and that form must convert to FormExBase. Every
        ''' error-provider and value-storage call goes through this.
        ''' </summary>
        Private Function MyForm() As FormExBase
            Return FindForm()
        End Function

        ''' <summary>
        ''' Messages accumulate until ClearErrorItem; the provider always shows the full list joined
        ''' with line breaks.
        ''' </summary>
        Private Sub SetErrorItem(ByVal errMsg As String)
            _errorInfo.AddError(errMsg)
            MyForm.MyErrProvider.SetError(Me, _errorInfo.ToString(vbCrLf), _errorProviderSetting)
        End Sub

        Private Sub DrawMultiColumn(e As DrawItemEventArgs)
            ' Without multi-column mode this returns before drawing anything, leaving the base
            ' DrawItem handling.
            If (Me.IsMultiColumn = False) Then
                Exit Sub
            End If
            Dim columnList As List(Of ComboMultiColumnSetting) = GetMultiColumnSettingList()
            ' The background is drawn even for index -1, so the empty edit area is still painted
            ' before the early exit.
            e.DrawBackground()
            If (e.Index = -1) Then
                Exit Sub
            End If
            ' Dotted gray lines separate the columns; the pen and brush are disposed at the end.
            Dim drawPen As New Pen(Color.Gray)
            drawPen.DashStyle = DashStyle.Dot
            Dim outLine As Rectangle = e.Bounds
            Dim columnWidthTotal As Integer = 0
            For i As Integer = 0 To columnList.Count - 1
                columnWidthTotal = columnWidthTotal + columnList(i).DisplayWidth
            Next
            Dim writeBrush As New SolidBrush(e.ForeColor)
            Dim startDrawX As Integer = outLine.X
            For i As Integer = 0 To columnList.Count - 1
                Dim vCtl As ComboMultiColumnSetting = columnList(i)
                ' Stops at the first unconfigured column, so columns must be filled from 1 without
                ' gaps.
                If (vCtl.DisplayMember.Length = 0) Then
                    Exit For
                End If
                ' Reflection on the item's type requires the named property to exist and, because
                ' of DirectCast, to return a String.
                Dim writeText As String = DirectCast(Me.Items(e.Index).GetType.GetProperty(vCtl.DisplayMember).GetValue(Me.Items(e.Index), Nothing), String)
                e.Graphics.DrawString(writeText, e.Font, writeBrush, startDrawX, outLine.Y)
                ' Columns sit side by side at fixed widths. Example: widths 80 and 120 starting at
                ' x 0 draw the texts at 0 and 80.
                startDrawX = startDrawX + vCtl.DisplayWidth
                If ((i < columnList.Count - 1) AndAlso (columnList(i + 1).DisplayMember.Length > 0)) Then
                    ' The separator is drawn 3 pixels left of the next column's start, and only if
                    ' that column is configured. With widths 80 and 120 it falls at x 77.
                    e.Graphics.DrawLine(drawPen, startDrawX - 3, outLine.Y, startDrawX - 3, outLine.Y + outLine.Height)
                End If
            Next
            ' The focus rectangle is drawn over the text so the highlighted row stays visible.
            e.DrawFocusRectangle()
            writeBrush.Dispose()
            drawPen.Dispose()
        End Sub

        Private Function GetMultiColumnSettingList() As List(Of ComboMultiColumnSetting)
            ' A new list is built on each call, always in the fixed order 1 to 4.
            Return New List(Of ComboMultiColumnSetting) From {MultiColumnSetting1, MultiColumnSetting2, MultiColumnSetting3, MultiColumnSetting4}
        End Function

        Private Function SelectedItemText(proName As String) As String
            ' Returns "" when nothing is selected, or when TopIndexError treats the selected index
            ' 0 as a placeholder.
            If ((MyBase.SelectedIndex = -1) OrElse ((MustInputType = MustInputTypeList.TopIndexError) AndAlso (MyBase.SelectedIndex <= 0))) Then
                Return ""
            Else
                ' Convert.ToString turns a Nothing property value into an empty string.
                Return Convert.ToString(SharedReflection.GetProperty(SelectedItem, proName))
            End If
        End Function

        Private Sub EnterKeyWaitActionStart()
            Select Case _enterKeyWaitAction
                Case EnterKeyWaitActions.WaitCursor
                    ' Sets the cursor on the top-level control, which persists while the
                    ' KeyPressEnter handlers run, unlike Cursor.Current.
                    TopLevelControl.Cursor = Cursors.WaitCursor
            End Select
        End Sub

        Private Sub EnterKeyWaitActionEnd()
            Select Case _enterKeyWaitAction
                Case EnterKeyWaitActions.WaitCursor
                    ' Always restores the default cursor, not whatever the form showed before.
                    TopLevelControl.Cursor = Cursors.Default
            End Select
        End Sub

        Private Sub AutoCastTextChanged()
            ' Does nothing for DropDownList or when AutoCast is None; the width conversion below
            ' is skipped in that case as well.
            If ((DropDownStyle = ComboBoxStyle.DropDownList) OrElse (_autoCast = AutoCastList.None)) Then
                Exit Sub
            End If
            Dim castText As String = MyBase.Text
            Dim currentSelectBegin As Integer
            ' Case conversion is applied to the whole text, which covers text that arrived by
            ' paste or assignment.
            Select Case _autoCast
                Case AutoCastList.Upper
                    castText = castText.ToUpper
                Case AutoCastList.Lower
                    castText = castText.ToLower
            End Select
            ' The width conversion is chosen by ErrorCheckType. Example: UpperNarrowChar with
            ' AutoCast Upper turns pasted full-width lowercase letters into narrow uppercase ones.
            Select Case _errorCheckType
                Case ErrorCheckTypeList.NarrowChar
                    castText = StrConv(castText, VbStrConv.Narrow)
                Case ErrorCheckTypeList.WideChar
                    castText = StrConv(castText, VbStrConv.Wide)
                Case ErrorCheckTypeList.LowerNarrowChar
                    castText = StrConv(StrConv(castText, VbStrConv.Narrow), VbStrConv.Lowercase)
                Case ErrorCheckTypeList.UpperNarrowChar
                    castText = StrConv(StrConv(castText, VbStrConv.Narrow), VbStrConv.Uppercase)
            End Select
            ' Assigns only on a real change; this is what ends the recursion through
            ' OnTextChanged.
            If (MyBase.Text <> castText) Then
                currentSelectBegin = MyBase.SelectionStart
                MyBase.Text = castText
                ' The caret is restored, or clamped when a limit exists; MaxLength 0 counts as
                ' unlimited and never clamps.
                If (0 <= currentSelectBegin And (MaxLength = 0 OrElse currentSelectBegin <= MaxLength)) Then
                    MyBase.SelectionStart = currentSelectBegin
                Else
                    MyBase.SelectionStart = MaxLength
                End If
            End If
        End Sub

        Private Sub AutoCastKeyPress(e As KeyPressEventArgs)
            ' Same scope as AutoCastTextChanged: only editable styles with a cast mode set.
            If ((DropDownStyle = ComboBoxStyle.DropDownList) OrElse (_autoCast = AutoCastList.None)) Then
                Exit Sub
            End If
            ' System keys are left untouched so editing keys keep working.
            If (SharedControl.IsKeyPressSystemKey(e) = True) Then
                Exit Sub
            End If
            Dim errChar As String = e.KeyChar.ToString
            Select Case _autoCast
                Case AutoCastList.Upper
                    ' The single character is replaced. Char.Parse requires the converted string
                    ' to be exactly one character.
                    e.KeyChar = Char.Parse(errChar.ToUpper)
                Case AutoCastList.Lower
                    e.KeyChar = Char.Parse(errChar.ToLower)
            End Select
        End Sub

#Region " ValueMember関連 "
        ''' <summary>
        ''' Maps each item's ValueMember value to its index in Items. It is Nothing when there are
        ''' no items or no ValueMember.
        ''' </summary>
        Private _findIndexValueMember As Dictionary(Of Object, Integer) = Nothing

        ''' <summary>
        ''' WithEvents lets the DataSourceChanged handler below attach and detach automatically
        ''' whenever this field is reassigned.
        ''' </summary>
        Private WithEvents _myBindindSource As BindingSource = Nothing

        ''' <summary>
        ''' Rebuilds the map when the bound BindingSource switches its underlying data without
        ''' changing the combo's DataSource.
        ''' </summary>
        Private Sub _myBindindSource_DataSourceChanged(sender As Object, e As EventArgs) Handles _myBindindSource.DataSourceChanged
            CreateValueMember()
        End Sub

        Private Sub CreateValueMember()
            ' Resetting first means an early exit leaves no stale map behind.
            _findIndexValueMember = Nothing
            If ((Items.Count() = 0) OrElse (Me.ValueMember.Length = 0)) Then
                Exit Sub
            End If
            _findIndexValueMember = New Dictionary(Of Object, Integer)
            Dim setVm As System.Reflection.PropertyInfo
            ' The property is looked up on the first item's type and reused for all items, so
            ' every item must share that type or one that exposes a compatible property.
            setVm = Items(0).GetType.GetProperty(Me.ValueMember)
            For i As Integer = 0 To Items.Count - 1
                ' Dictionary.Add throws on a duplicate or Nothing key, so ValueMember values must
                ' be unique and not Nothing. Example: values "A" and "B" give A mapped to 0 and B
                ' mapped to 1.
                _findIndexValueMember.Add(setVm.GetValue(Items(i), Nothing), i)
            Next
        End Sub
#End Region

        ''' <summary>
        ''' Set by OnKeyPress just before an Enter/Tab focus move, and cleared by OnKeyPress and
        ''' OnValidating, so it skips at most one Validating.
        ''' </summary>
        Private _isCancelValidateCheck As Boolean = False
        ''' <summary>
        ''' コントロール内でのエラーチェック処理
        ''' </summary>
        Private Function ErrorCheckByControl() As Boolean
            ' Typed text that exactly matches a ValueMember key selects that item first, so the
            ' SelectedIndex tests in MyErrorCheck see the match.
            If ((DropDownStyle <> ComboBoxStyle.DropDownList) AndAlso (MyBase.Text.Length <> 0) AndAlso (IsValueMember(Me.Text) = True)) Then
                Me.SelectedValue = Text
            End If
            Dim isError As Boolean = False
            ' None and UserCallOnly skip the automatic check, and the control is treated as valid.
            If ((ErrorSetting.RunErrorCheck <> ControlErrorCheckMode.None) AndAlso (ErrorSetting.RunErrorCheck <> ControlErrorCheckMode.UserCallOnly)) Then
                isError = Not (ErrorCheck())
            End If
            ' Linked controls are refreshed whether or not the check passed.
            ChangeItemLinkAction()
            If (isError = True) Then
                If (DropDownStyle <> ComboBoxStyle.DropDownList) Then
                    ' On error the whole text of an editable box is selected, ready to be retyped.
                    SelectAll()
                End If
                Return False
            End If
            Return True
        End Function

        Private Sub ChangeItemLinkAction()
            ' Returns at once when no links are configured.
            If (_changeItemLinkSetting.Count = 0) Then
                Exit Sub
            End If
            For Each vChset As ComboChangeItemLinkSetting In _changeItemLinkSetting
                ChangeItemLinkAction(vChset)
            Next
        End Sub

        Private Sub ChangeItemLinkAction(setting As ComboChangeItemLinkSetting)
            ' Each action picks the source of the text; CilActionWriteText decides whether to
            ' write it or the entry's NullValue.
            Select Case setting.LinkAction
                Case ComboChangeItemLinkSetting.LinkActionList.DisplayMemberToText
                    CilActionWriteText(setting, Me.GetItemText(Me.SelectedItem))
                Case ComboChangeItemLinkSetting.LinkActionList.ValueMemberToText
                    ' SelectedValue is passed as an Object and converted to a string in
                    ' CilActionWriteText.
                    CilActionWriteText(setting, SelectedValue)
                Case ComboChangeItemLinkSetting.LinkActionList.MColumn1DisplayMemberToText
                    CilActionWriteText(setting, SelectedMultiColumnText1)
                Case ComboChangeItemLinkSetting.LinkActionList.MColumn2DisplayMemberToText
                    CilActionWriteText(setting, SelectedMultiColumnText2)
                Case ComboChangeItemLinkSetting.LinkActionList.MColumn3DisplayMemberToText
                    CilActionWriteText(setting, SelectedMultiColumnText3)
                Case ComboChangeItemLinkSetting.LinkActionList.MColumn4DisplayMemberToText
                    CilActionWriteText(setting, SelectedMultiColumnText4)
                Case ComboChangeItemLinkSetting.LinkActionList.DataSourceItemToText
                    ' Reads the property named by LinkPropertyName from the selected item through
                    ' reflection.
                    CilActionWriteText(setting, SelectedItemText(setting.LinkPropertyName))
            End Select
        End Sub

        Private Sub CilActionWriteText(setting As ComboChangeItemLinkSetting, writeText As Object)
            ' With no selection, or the placeholder under TopIndexError, the linked control gets
            ' the entry's NullValue.
            If ((MyBase.SelectedIndex = -1) OrElse ((MustInputType = MustInputTypeList.TopIndexError) AndAlso (MyBase.SelectedIndex <= 0))) Then
                setting.LinkControl.Text = setting.NullValue
            ElseIf ((setting.LinkControl.Text Is Nothing) OrElse (setting.LinkControl.Text <> Convert.ToString(writeText))) Then
                setting.LinkControl.Text = Convert.ToString(writeText)
            End If
        End Sub

#Region " AutoFormat関連 "
        ''' <summary>
        ''' 他クラスで定義した文字書式を変換してテキストを取得します。
        ''' AutoFormatプロパティの設定がNoneの場合、DropDownList形式の場合は変換を行いません。
        ''' </summary>
        Private Function AutoFormatGetText() As String
            ' None returns the raw text without any conversion.
            If (IsAutoFormat = AutoFormatList.None) Then
                Return MyBase.Text
            End If
            ' A DropDownList always shows list text, so no conversion is applied.
            If (DropDownStyle = ComboBoxStyle.DropDownList) Then
                Return MyBase.Text
            End If
            Select Case IsAutoFormat
                Case AutoFormatList.PadZero, AutoFormatList.PadZeroOnly
                    ' Non-numeric text, including an empty string if IsNumber rejects it, is
                    ' returned unpadded.
                    If (SharedCheck.IsNumber(MyBase.Text) = False) Then
                        Return MyBase.Text
                    End If
                    ' Padded to the base MaxLength. Example: MaxLength 5 turns "42" into "00042".
                    ' With MaxLength 0, or text already at full length, the text is returned
                    ' unchanged.
                    Return MyBase.Text.PadLeft(MyBase.MaxLength, "0"c)
                Case AutoFormatList.UserFormat
                    Dim getTextEvent As New UserFormatGetTextEventArgs(MyBase.Text)
                    ' The handler receives the raw text and returns the value callers see through
                    ' Text.
                    RaiseEvent UserFormatGetText(Me, getTextEvent)
                    Return getTextEvent.TextValue
                Case Else
                    Return MyBase.Text
            End Select
        End Function

        ''' <summary>
        ''' 入力された文字書式を変換してテキストを設定します。
        ''' AutoFormatプロパティの設定がNoneの場合、DropDownList形式の場合は変換を行いません。
        ''' </summary>
        Private Function AutoFormatSetText(value As String) As String
            ' None stores the value exactly as given.
            If (IsAutoFormat = AutoFormatList.None) Then
                Return value
            End If
            ' DropDownList assignments are passed through unchanged.
            If (DropDownStyle = ComboBoxStyle.DropDownList) Then
                Return value
            End If
            Select Case IsAutoFormat
                Case AutoFormatList.PadZero, AutoFormatList.PadZeroOnly
                    If (SharedCheck.IsNumber(value) = False) Then
                        Return value
                    End If
                    ' Same padding as the getter, so a value set while focus is away already shows
                    ' in its padded form.
                    Return value.PadLeft(MyBase.MaxLength, "0"c)
                Case AutoFormatList.UserFormat
                    Dim formatText As String = ""
                    Dim isEnter As Boolean = False
                    ' Focus is decided by comparing the active control's Name with this control's
                    ' Name. The enter conversion is used when it matches, the leave conversion
                    ' otherwise.
                    If ((FindForm Is Nothing = False) AndAlso (FindForm.ActiveControl Is Nothing = False) AndAlso (FindForm.ActiveControl.Name = Me.Name)) Then
                        Dim enterEvent As New UserFormatEnterEventArgs(value)
                        RaiseEvent UserFormatEnter(Me, enterEvent)
                        formatText = enterEvent.TextValue
                        isEnter = True
                    Else
                        Dim leaveEvent As New UserFormatLeaveEventArgs(value)
                        RaiseEvent UserFormatLeave(Me, leaveEvent)
                        formatText = leaveEvent.TextValue
                        isEnter = False
                    End If
                    Dim setTextEvent As New UserFormatSetTextEventArgs(formatText, isEnter)
                    ' A second event lets handlers adjust the converted text, and isEnter tells
                    ' them which form it is in.
                    RaiseEvent UserFormatSetText(Me, setTextEvent)
                    Return setTextEvent.TextValue
                Case Else
                    Return value
            End Select
        End Function

        Private Sub AutoFormatEnter()
            ' Only editable styles with a format set change their text on Enter.
            If ((IsAutoFormat = AutoFormatList.None) OrElse (DropDownStyle = ComboBoxStyle.DropDownList)) Then
                Exit Sub
            End If
            Dim enterText As String = MyBase.Text
            Dim currentSelectBegin As Integer
            Select Case IsAutoFormat
                Case AutoFormatList.PadZero
                    ' Only PadZero strips zeros on Enter; PadZeroOnly keeps its padded form while
                    ' editing. Text that is non-numeric or one character long jumps past the
                    ' MaxLength adjustment as well.
                    If ((SharedCheck.IsNumber(MyBase.Text) = False) OrElse (MyBase.Text.Length <= 1)) Then
                        GoTo MySkipFormat
                    End If
                    ' Leading zeros are removed but the last character is kept. Example: "00420"
                    ' becomes "420" and "000" becomes "0".
                    enterText = MyBase.Text.Substring(0, MyBase.Text.Length - 1).TrimStart("0"c) & MyBase.Text.Substring(MyBase.Text.Length - 1)
                Case AutoFormatList.UserFormat
                    Dim enterFormatEvent As New UserFormatEnterEventArgs(MyBase.Text)
                    RaiseEvent UserFormatEnter(Me, enterFormatEvent)
                    ' The handler supplies the editable form of the displayed text.
                    enterText = enterFormatEvent.TextValue
            End Select
            ' Assigns only on a change, so TextChanged is not raised needlessly.
            If (MyBase.Text <> enterText) Then
                MyBase.Text = enterText
            End If
            ' Restores the editing limit that AutoFormatLeave widened for UserFormat.
            Dim setMaxLength As Integer = GetEditMaxLength()
            If (setMaxLength <> MyBase.MaxLength) Then
                MyBase.MaxLength = setMaxLength
            End If
MySkipFormat:
        End Sub

        Private Sub AutoFormatLeave()
            ' Same guard as AutoFormatEnter.
            If ((IsAutoFormat = AutoFormatList.None) OrElse (DropDownStyle = ComboBoxStyle.DropDownList)) Then
                Exit Sub
            End If
            Select Case IsAutoFormat
                Case AutoFormatList.PadZero, AutoFormatList.PadZeroOnly
                    If (SharedCheck.IsNumber(MyBase.Text) = False) Then
                        Exit Select
                    End If
                    ' Re-pads on Leave. Example: MaxLength 4 turns "7" into "0007".
                    MyBase.Text = MyBase.Text.PadLeft(MyBase.MaxLength, "0"c)
                Case AutoFormatList.UserFormat
                    ' The limit is widened before the display text is assigned, so a display form
                    ' longer than the editing limit is not truncated. MyBase is used so that
                    ' _baseMaxLength keeps the editing limit.
                    MyBase.MaxLength = 32767
                    Dim leaveFormatEvent As New UserFormatLeaveEventArgs(MyBase.Text)
                    RaiseEvent UserFormatLeave(Me, leaveFormatEvent)
                    ' This assignment raises TextChanged, and MaxLengthTextChanged then works
                    ' against the widened limit.
                    MyBase.Text = leaveFormatEvent.TextValue
            End Select
        End Sub

        ''' <summary>
        ''' 現在のAutoFormat設定でのMaxLengthの数値を取得します
        ''' </summary>
        Private Function GetEditMaxLength() As Integer
            Select Case IsAutoFormat
                Case AutoFormatList.None, AutoFormatList.PadZero, AutoFormatList.PadZeroOnly
                    ' These modes keep whatever limit the base control has.
                    Return MyBase.MaxLength
                Case AutoFormatList.UserFormat
                    ' Zero means the limit was never set through the MaxLength property, so the
                    ' current base value is returned unchanged.
                    If (_baseMaxLength = 0) Then
                        Return MaxLength
                    Else
                        ' The value last set through MaxLength, which restores the editing limit
                        ' after a leave.
                        Return _baseMaxLength
                    End If
                Case Else
                    Return MyBase.MaxLength
            End Select
        End Function

        ''' <summary>
        ''' AutoFormatがUserFormatの場合のベースMaxLengthの数値です。
        ''' UserFormatによって表示桁数が変更された場合に常に編集可能数に設定し直すためにそのつどこの値を設定します。
        ''' </summary>
        Private _baseMaxLength As Integer = 0
#End Region

        ''' <summary>
        ''' F4キーが押された場合に処理済みのフラグを設定する
        ''' </summary>
        Private Sub ComboBoxExBase_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
            ' Handled here inside the KeyDown event. It runs from MyBase.OnKeyDown after the
            ' Back/Delete clear, so other KeyDown subscribers also see F4 already marked handled.
            If (e.KeyData = Keys.F4) Then
                e.Handled = True
            End If
        End Sub
    End Class

End Namespace

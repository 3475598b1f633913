' A Windows Forms TextBox subclass that filters keystrokes, limits length by Shift_JIS bytes,
' reformats its text depending on focus, runs a configurable validation pipeline, opens search
' dialogs and saves or restores its value through the hosting FormExBase. Typed characters pass
' through OnKeyPress, which trims length, rejects characters the ErrorCheckType forbids, and turns
' Enter or Tab into ErrorCheck followed by a move to the next control; OnValidating repeats that
' check unless the move has just done it. MyBase.Text holds an edit form while focused and a
' display form otherwise: OnEnter strips separators, OnLeave reapplies them, and the shadowing
' Text property formats on every read and write. ErrorCheck raises ErrorChecking, ErrorChecked and
' ErrorCheckResult around MyErrorCheck, which records messages in ErrorInfo and on the form's
' error provider. Error display and value storage both go through MyForm, so those operations need
' the control to sit on a FormExBase.
Imports System.ComponentModel
Imports DravaLia.Intfs
Imports DravaLia.Enumtype
Imports DravaLia.Utility
Imports DravaLia.Errors
Imports System.Drawing.Design

Namespace Forms
    ''' <summary>TextBoxの拡張クラス</summary>
    ''' <remarks>このクラスは、アプリケーションで使用するTextBoxの基本機能を提供します。</remarks>
    <ToolboxBitmap(GetType(TextBox)),
        Designer(GetType(Designer.TextBoxExBaseDesigner))>
Public Class TextBoxExBase
    Inherits TextBox
    Implements IInputControl,
               IInputError,
               IControlClear,
               IControlSearch,
               IUserModified,
               ILinkControl,
               IControlValueManagement

#Region "自動書式種別列挙宣言"
    ''' <summary>自動書式種別</summary>
    ''' <remarks>フォーカスの遷移に応じて自動的に書式が入力内容の書式を行う場合は、規定された書式の種別を指定します。<para></para>
    ''' [ None：自動書式を行わない ]<para></para>
    ''' [ Numeric：数値書式を使用 ]<para></para>
    ''' [ PadZero：左ゼロ埋め ]<para></para>
    ''' [ ZipCode：郵便番号書式 ]<para></para>
    ''' [ DateYYYYMMDD：日付（yyyy/MM/dd 形式）]<para></para>
    ''' [ DateYYYYMM：日付（yyyy/MM 形式） ]<para></para>
    ''' [ DateYYMMDD：日付（yy/MM/dd 形式）]<para></para>
    ''' [ DateMMDD：日付（MM/dd 形式）]<para></para>
    ''' [ UserFormat：ユーザ定義書式 ]</remarks>
    Public Enum AutoFormatList
        ''' <summary>自動書式を行わない</summary>
        None
        ''' <summary>数値書式を使用</summary>
        Numeric
        ''' <summary>左ゼロ埋め</summary>
        PadZero
        ''' <summary>郵便番号書式</summary>
        ZipCode
        ''' <summary>日付（yyyy/MM/dd 形式）</summary>
        DateYYYYMMDD
        ''' <summary>日付（yyyy/MM 形式）</summary>
        DateYYYYMM
        ''' <summary>日付（yy/MM/dd 形式）</summary>
        DateYYMMDD
        ''' <summary>日付（MM/dd 形式）</summary>
        DateMMDD
        ''' <summary>ユーザー定義書式</summary>
        UserFormat
    End Enum
#End Region

#Region "エラーチェック種別列挙宣言"
    ''' <summary>エラーチェック種別</summary>
    ''' <remarks>エラーチェック時に確認する内容を規定します。<para></para>
    ''' [ None：エラーチェックを行わない ]<para></para>
    ''' [ Number：数値（自然数、０を含む）]<para></para>
    ''' [ Numeric：数値（自然数、負数）]<para></para>
    ''' [ 全半角：英数字(記号を除く) ]<para></para>
    ''' [ 小文字半角：英数字(記号を除く) ]<para></para>
    ''' [ 大文字半角：英数字(記号を除く) ]<para></para>
    ''' [ 日付_西暦：2001/01/01 ]<para></para>
    ''' [ 日付_西暦省略:2001/01 ]<para></para>
    ''' [ 日付_和暦：H13/01/01 ]<para></para>
    ''' [ 日付_和暦省略：H13/01 ]<para></para>
    ''' [ ファイルパス：c:\windows\win.ini ]<para></para>
    ''' [ 保存ファイルパス：c:\windows\aaa または c:\windows\win.ini ]</remarks>
    Public Enum ErrorCheckTypeList
        ''' <summary>エラーチェックを行わない</summary>
        None
        ''' <summary>数値（自然数、０を含む）</summary>
        Number
        ''' <summary>数値（自然数、負数）</summary>
        Numeric
        ''' <summary>半角文字</summary>
        NarrowChar
        ''' <summary>全角文字</summary>
        WideChar
        ''' <summary>小文字半角文字</summary>
        LowerNarrowChar
        ''' <summary>大文字半角文字</summary>
        UpperNarrowChar
        ''' <summary>日付（スラッシュ区切り）yyyy/MM/dd</summary>
        DateYYYYMMDD
        ''' <summary>日付（スラッシュ区切り）yyyy/MM</summary>
        DateYYYYMM
        ''' <summary>日付（スラッシュ区切り）yy/MM/dd</summary>
        DateYYMMDD
        ''' <summary>日付（スラッシュ区切り）MM/dd</summary>
        DateMMDD
        ''' <summary>ファイルパス</summary>
        FilePath
        ''' <summary>保存ファイルパス</summary>
        SaveFilePath
        ''' <summary>ディレクトリパス（拡張子などがなくても良い）</summary>
        DirectoryPath
        ''' <summary>英数字（半角文字と同じ）</summary>
        Alphanumeric = NarrowChar
        ''' <summary>チェックを行わない</summary>
        Standard = None
        ''' <summary>
        ''' Standard and Forbidden_Load both take None's value, so any test of ErrorCheckType treats
        ''' them exactly as None; Alphanumeric likewise behaves everywhere as NarrowChar.
        ''' </summary>
        Forbidden_Load = None
    End Enum
#End Region

#Region "範囲チェック種別列挙宣言"
    ''' <summary>範囲チェック種別</summary>
    ''' <remarks>範囲チェックの動作を設定します。<para></para>
    ''' 「最小値＜以上かつ＜＝最大値以下」としたい場合の設定例<para></para>
    ''' [ RangeMinValue = 5 : RangeMaxValue = 10 : RangeCheckType = OverToUnder ]<para></para>
    ''' [ OverToUnder：範囲内 )]<para></para>
    ''' [ OverToDown：未満 )]<para></para>
    ''' [ UpToUnder：より上 +=-=> 以下 )]<para></para>
    ''' [ UpToDown：未満 )]</remarks>
    Public Enum RangeCheckTypeList
        ''' <summary>範囲チェック[以上かつ、以下]</summary>
        OverToUnder
        ''' <summary>範囲チェック[以上かつ、未満]</summary>
        OverToDown
        ''' <summary>範囲チェック[より大きい、以下]</summary>
        UpToUnder
        ''' <summary>範囲チェック[より大きい、未満]</summary>
        UpToDown
    End Enum
#End Region

#Region "内部変数宣言"

    ''' <summary>リンクコントロール定義の格納領域</summary>
    Private _linkControl As List(Of LinkControlSetteing) = New List(Of LinkControlSetteing)

    ''' <summary>
    ''' Read only in OnEnter, after AutoFormatEnter has replaced the text, so the selection covers
    ''' the edit form of the text.
    ''' </summary>
    Private _isSelectAll As Boolean = True
    ''' <summary>
    ''' Drives three things: the per-key byte limit in OnKeyPress, the truncation in
    ''' MaxLengthTextChanged, and whether the MinLength check in MyErrorCheck counts bytes instead
    ''' of characters.
    ''' </summary>
    Private _isMaxLengthSJis As Boolean = True
    ''' <summary>
    ''' Only affects the NarrowChar, WideChar, LowerNarrowChar and UpperNarrowChar check types. It
    ''' acts both per keystroke in ErrorCheckKeyPress and on the whole text in AutoCastTextChanged.
    ''' </summary>
    Private _isAutoCast As Boolean = False
    ''' <summary>
    ''' Selects the branch in AutoFormatGetText, AutoFormatSetText, AutoFormatEnter,
    ''' AutoFormatLeave, GetAutoFormatEnterValue and GetEditMaxLength, so all six must be kept in
    ''' step when a format kind is added.
    ''' </summary>
    Private _isAutoFormat As AutoFormatList = AutoFormatList.None
    Private _myControlSetting As InputControlSetting = New InputControlSetting
    ''' <summary>
    ''' Zero disables the length check in MyErrorCheck entirely; any positive value enables it
    ''' against the limit that GetEditMaxLength returns.
    ''' </summary>
    Private _minLength As Integer = 0
    Private _isShortCutInput As Boolean = True
    Private _isControlTabKey As Boolean = True
    Private _isErrorCheckValidate As Boolean = True
    Private _errorCheckType As ErrorCheckTypeList = ErrorCheckTypeList.None
    Private _isNumericMinus As Boolean = False
    ''' <summary>
    ''' Zero means no separate integer limit: the Numeric formatting paths then fall back to
    ''' MaxLength, and GetEditMaxLength falls back to _baseMaxLength or MaxLength.
    ''' </summary>
    Private _maxNumericSeisu As Integer = 0
    ''' <summary>
    ''' A value above zero both lets the '.' key through in ErrorCheckKeyPress and adds that many
    ''' fixed decimal places to the Numeric display format.
    ''' </summary>
    Private _maxNumericSyosu As Integer = 0
    Private _errorInfo As InputErrorInfo = New InputErrorInfo
    Private _isMustInput As Boolean = False
    Private _errorProviderSetting As InputErrorProviderSetting = New InputErrorProviderSetting
    Private _errorSetting As InputErrorSetting = New InputErrorSetting
    ''' <summary>
    ''' Empty means no lower bound. When ErrorCheckType is Numeric the value is read with
    ''' Decimal.Parse, so it must then hold a decimal number.
    ''' </summary>
    Private _rangeMinValue As String = ""
    Private _rangeMaxValue As String = ""
    Private _rangeCheckType As RangeCheckTypeList = RangeCheckTypeList.OverToUnder
    ''' <summary>
    ''' When set, MyErrorCheck raises an error if that control's text is greater than this one's,
    ''' compared as decimals only under the Numeric check type and as strings otherwise.
    ''' </summary>
    Private _controlRangeCheckTarget As TextBoxExBase = Nothing
    ''' <summary>コントロールのクリア実施フラグ</summary>
    Private _isControlClear As Boolean = True
    ''' <summary>
    ''' Written straight to MyBase.Text by ControlClear, so it is stored exactly as given and is not
    ''' passed through the auto-format setter.
    ''' </summary>
    Private _clearText As String = ""
    ''' <summary>Enterキークリック時の待ち合わせ動作種別の格納領域</summary>
    Private _enterKeyWaitAction As EnterKeyWaitActions = EnterKeyWaitActions.None
    ''' <summary>
    ''' The four snapshots below are taken around the base Leave and Enter calls: the "ing" value
    ''' before the event handlers run and the "ed" value after them, so a handler that rewrites the
    ''' text leaves a visible difference.
    ''' </summary>
    Private _textForLeaving As String = Nothing
    Private _textForLeaved As String = Nothing
    Private _textForEnterring As String = Nothing
    Private _textForEnterred As String = Nothing
    ''' <summary>検索動作種別定義の格納領域</summary>
    Private _controlSearchMode As ControlSearchModeList = ControlSearchModeList.None
    ''' <summary>かんたん検索画面とのやり取りに使用するパラメータの格納領域</summary>
    Private _easySearchParams As EasySearchWindowParams = New EasySearchWindowParams
    ''' <summary>
    ''' When True, ControlClear restores the saved value and every successful ErrorCheck path stores
    ''' the current text through MyForm.
    ''' </summary>
    Private _isControlValueManagement As Boolean = False
    Private _controlValueAccessKey As ControlValueAccessKeyList = ControlValueAccessKeyList.UniqueKey
    Private _controlValueOriginalKey As String = ""
    ''' <summary>
    ''' Baseline for UserModified. It starts empty, so any non-empty text counts as modified until
    ''' UserModifiedReset is called.
    ''' </summary>
    Private _modifiedValue As String = ""
    ''' <summary>
    ''' Written only by the shadowing MaxLength setter. The format code changes MyBase.MaxLength
    ''' directly, so this keeps the last value set through MaxLength and lets GetEditMaxLength
    ''' recover it after the display length was raised.
    ''' </summary>
    Private _baseMaxLength As Integer = 0
    ''' <summary>
    ''' Set just before OnKeyPress moves focus after its own check, so the OnValidating that follows
    ''' skips a second ErrorCheck; OnValidating clears it in its Finally and OnKeyPress clears it
    ''' again at the start of each key press.
    ''' </summary>
    Private _isCancelValidateCheck As Boolean = False
#End Region

#Region "外部参照が必要なプロパティ定義（リンクコントロール）"
    ''' <summary>
    ''' 他のコントロールのEnabledやVisibleなどの連動情報の格納領域を取得します。
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Description("他のコントロールのEnabledやVisibleなどの連動情報を設定します。"), Category("Extend - 動作")>
    Public ReadOnly Property LinkControl As List(Of LinkControlSetteing) Implements ILinkControl.LinkControl
        Get
            ' Returns the live list rather than a copy, and the designer serializes its contents,
            ' so entries added by callers or by the designer go straight into this control's
            ' settings.
            Return _linkControl
        End Get
    End Property

    ''' <summary>
    ''' EnabledAnyChanged イベントを定義します。
    ''' </summary>
    Public Event EnabledAnyChanged(sender As Object, e As EventArgs) Implements ILinkControl.EnabledAnyChanged

    ''' <summary>
    ''' VisibleAnyChanged イベントを定義します。
    ''' </summary>
    Public Event VisibleAnyChanged(sender As Object, e As EventArgs) Implements ILinkControl.VisibleAnyChanged

    ''' <summary>
    ''' コントロールの有効状態の設定や取得を行います。
    ''' </summary>
    Public Overloads Property Enabled As Boolean
        Get
            ' This property hides the base Enabled instead of overriding it, so code that holds
            ' the control as a Control or TextBox sets the base property and no EnabledAnyChanged
            ' is raised.
            Return MyBase.Enabled
        End Get
        Set(value As Boolean)
            MyBase.Enabled = value
            ' Raised after the base value changes and even when the new value equals the old one,
            ' so listeners see every assignment made through this property.
            OnEnabledAnyChanged(New EventArgs)
        End Set
    End Property

    ''' <summary>
    ''' コントロールの表示状態の設定や取得を行います。
    ''' </summary>
    Public Overloads Property Visible As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(value As Boolean)
            MyBase.Visible = value
            ' Same pattern as Enabled: only assignments made through a TextBoxExBase reference
            ' raise VisibleAnyChanged.
            OnVisibleAnyChanged(New EventArgs)
        End Set
    End Property

    Protected Friend Sub OnEnabledAnyChanged(e As EventArgs) Implements ILinkControl.OnEnabledAnyChanged
        ' Both notifications are suppressed in the designer, so linked controls are not toggled
        ' while a form is being edited.
        If Me.DesignMode Then Exit Sub
        RaiseEvent EnabledAnyChanged(Me, e)
    End Sub

    Protected Friend Sub OnVisibleAnyChanged(e As EventArgs) Implements ILinkControl.OnVisibleAnyChanged
        If Me.DesignMode Then Exit Sub
        RaiseEvent VisibleAnyChanged(Me, e)
    End Sub
#End Region

#Region "外部参照が必要なプロパティ定義（エラーチェック）"
    ''' <summary>
    ''' ErrorCheckingイベントを発生します。
    ''' </summary>
    Public Event ErrorChecking As IInputError.ErrorCheckingEventHandler Implements IInputError.ErrorChecking

    ''' <summary>
    ''' ErrorCheckedイベントを発生します。
    ''' </summary>
    Public Event ErrorChecked As IInputError.ErrorCheckedEventHandler Implements IInputError.ErrorChecked

    ''' <summary>
    ''' ErrorCheckResultイベントを発生します。
    ''' </summary>
    Public Event ErrorCheckResult As IInputError.ErrorCheckResultEventHandler Implements IInputError.ErrorCheckResult
#End Region

#Region "外部参照が必要なプロパティ定義（親フォーム）"
    ''' <summary>
    ''' KeyPressEnterイベントを発生します。
    ''' </summary>
    Public Event KeyPressEnter As IInputControl.KeyPressEnterEventHandler Implements IInputControl.KeyPressEnter
#End Region

#Region "外部参照が必要なプロパティ定義（クリア処理）"
    ''' <summary>
    ''' コントロールのクリアが行われる前に呼び出されるイベントを実装します。
    ''' </summary>
    ''' <param name="sender">起動元オブジェクト</param>
    ''' <param name="e">イベントパラメータ</param>
    Public Event ControlClearing(sender As Object, e As ControlClearingEventArgs) Implements IControlClear.ControlClearing

    ''' <summary>
    ''' コントロールのクリアが行われた後に呼び出されるイベントを実装します。
    ''' </summary>
    ''' <param name="sender">起動元オブジェクト</param>
    ''' <param name="e">イベントパラメータ</param>
    Public Event ControlCleared(sender As Object, e As ControlClearedEventArgs) Implements IControlClear.ControlCleared
#End Region

#Region "外部参照が必要なプロパティ定義（検索処理）"
    ''' <summary>
    ''' ControlSearchingイベントを発生します。
    ''' </summary>
    Public Event ControlSearching As IControlSearch.ControlSearchingEventHandler Implements IControlSearch.ControlSearching

    ''' <summary>
    ''' ControlSearchedイベントを発生します。
    ''' </summary>
    Public Event ControlSearched As IControlSearch.ControlSearchedEventHandler Implements IControlSearch.ControlSearched

    ''' <summary>
    ''' UserControlSearchイベントを発生します。
    ''' </summary>
    Public Event UserControlSearch As IControlSearch.UserControlSearchEventHandler Implements IControlSearch.UserControlSearch

    ''' <summary>
    ''' SemiAutoSearchイベントを発生します。
    ''' </summary>
    Public Event SemiAutoSearch As IControlSearch.SemiAutoSearchEventHandler Implements IControlSearch.SemiAutoSearch
#End Region

#Region "独自に発生させるイベントの定義"
    ''' <summary>
    ''' UserFormatGetTextイベントを定義します。
    ''' </summary>
    Public Event UserFormatGetText(sender As Object, e As UserFormatGetTextEventArgs)

    ''' <summary>
    ''' UserFormatSetTextイベントを定義します。
    ''' </summary>
    Public Event UserFormatSetText(sender As Object, e As UserFormatSetTextEventArgs)

    ''' <summary>
    ''' UserFormatEnterイベントを定義します。
    ''' </summary>
    Public Event UserFormatEnter(sender As Object, e As UserFormatEnterEventArgs)

    ''' <summary>
    ''' UserFormatLeaveイベントを定義します。
    ''' </summary>
    Public Event UserFormatLeave(sender As Object, e As UserFormatLeaveEventArgs)

#End Region

#Region "共通設定パラメータ（プロパティ）の定義"

#Region "動作関連のパラメータプロパティ定義"
    ''' <summary>
    ''' フォーカスを取得した時に「テキストをすべて選択する」制御を行うかを設定します。
    ''' </summary>
    <Browsable(True), DefaultValue(True), Description("フォーカスを取得した時にテキストを選択状態にする場合はTrueを設定してください。"), Category("Extend - 動作")>
    Public Property IsSelectAll As Boolean
        Get
            Return _isSelectAll
        End Get
        Set(value As Boolean)
            _isSelectAll = value
        End Set
    End Property

    ''' <summary>
    ''' バイト数による入力最大長のコントロールを実施するか設定します。
    ''' </summary>
    <Browsable(True), DefaultValue(True), Description("MaxLengthの制御をShift_JISとする場合はTrueを設定してください。"), Category("Extend - 動作")>
    Public Property IsMaxLengthSJis As Boolean
        Get
            Return _isMaxLengthSJis
        End Get
        Set(value As Boolean)
            _isMaxLengthSJis = value
        End Set
    End Property

    ''' <summary>  	
    ''' [ErrorCheckType]プロパティの値に対して大文字／小文字、半角／全角の自動変換を行うか設定します。
    ''' </summary>
    <Browsable(True), DefaultValue(False), Description("エラーチェックの動作種別で[ 半角、大／小文字 ]の制約があれば自動変換を行う場合はTrueを設定してください。"), Category("Extend - 動作")>
    Public Property IsAutoCast As Boolean
        Get
            Return _isAutoCast
        End Get
        Set(value As Boolean)
            _isAutoCast = value
        End Set
    End Property

    ''' <summary>  	
    ''' 外観的（表示）な書式の自動処理を行うかを設定します。
    ''' </summary>
    <Browsable(True), DefaultValue(GetType(AutoFormatList), "None"), Description("設定した内容で自動的に書式を変換して表示やTextプロパティの内容などを取得／設定します。"), Category("Extend - 動作")>
    Public Property IsAutoFormat As AutoFormatList
        Get
            Return _isAutoFormat
        End Get
        Set(value As AutoFormatList)
            _isAutoFormat = value
        End Set
    End Property

    ''' <summary>
    ''' コントロール共通設定の格納領域を取得します。
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), DefaultValue(False), Description("入力関連のコントロール全般での共通設定を行います。"), Category("Extend - 動作")>
    Public ReadOnly Property ControlSetting As InputControlSetting Implements IInputControl.ControlSetting
        Get
            Return _myControlSetting
        End Get
    End Property

    ''' <summary>
    ''' 最小入力桁数を設定します。
    ''' </summary>
    <Browsable(True), DefaultValue(0), Description("最小入力桁数を設定します。"), Category("Extend - 動作")>
    Public Property MinLength As Integer
        Get
            Return _minLength
        End Get
        Set(value As Integer)
            _minLength = value
        End Set
    End Property

    ''' <summary>
    ''' ショートカット入力が使用可能な場合Trueやその他の設定を行います。
    ''' </summary>
    <Browsable(True), DefaultValue(True), Description("IsAutoFormatプロパティが指定されている場合にショートカット入力をサポートする場合はTrueを設定してください。現在は、日付のショートカット入力のみ対応しており、ローカル日付を使用して01や0201と入力すると20090201などと入力可能になります。"), Category("Extend - 動作")>
    Public Property IsShortCutInput As Boolean
        Get
            Return _isShortCutInput
        End Get
        Set(value As Boolean)
            _isShortCutInput = value
        End Set
    End Property

    ''' <summary>
    ''' TABキーの制御を自コントロール内で行うかを設定します。
    ''' </summary>
    <Browsable(True), DefaultValue(True), Description("TABキーを独自に制御する場合はTrueを設定します。Trueの場合には、フォーカス移動などEnterキーと同様の振る舞いを行います。"), Category("Extend - 動作")>
    Public Overridable Property IsControlTabKey As Boolean Implements IInputControl.IsControlTabKey
        Get
            Return _isControlTabKey
        End Get
        Set(value As Boolean)
            _isControlTabKey = value
        End Set
    End Property
#End Region

#Region "エラーチェック関連のパラメータプロパティ定義"

    ''' <summary>
    ''' Validateイベントを使用してEnterキーが押された場合にエラーチェックを同様に実行する場合はTureを設定します。
    ''' </summary>
    <Browsable(True), DefaultValue(True), Description("Validateイベントを使用してEnterキーが押された場合にエラーチェックを同様に実行する場合はTrueを設定します。"), Category("Extend - 動作")>
    Public Overridable Property IsErrorCheckValidate As Boolean Implements IInputControl.IsErrorCheckValidate
        Get
            Return _isErrorCheckValidate
        End Get
        Set(value As Boolean)
            _isErrorCheckValidate = value
        End Set
    End Property

    ''' <summary>
    ''' 未入力でも「　ErrorChecked　」イベントを発生する為の状態取得／設定を行います。
    ''' </summary>
    ''' <remarks>エラーチェックの未入力にてエラーチェックイベントを呼び出す場合に設定します。<para></para>
    ''' 通常は、Trueが設定されていると未入力時にエラーとしてみなされます。<para></para>
    ''' 未入力の場合はエラーとせずにチェックイベントを発生させたい場合などに設定してください。</remarks>
    ''' <returns>未入力でもイベントを発生させる場合にTrueを返します。</returns>
    ''' <value>未入力でもイベントを発生させる場合にTrueを設定してください。</value>
    <Browsable(True), DefaultValue(False), Description("未入力でも「　ErrorChecked　」イベントを強制的に発生される場合はTrueを設定します。"), Category("Extend - エラーチェック")>
    Public Property ForceErrorChecked As Boolean = False

    ''' <summary>
    ''' エラーチェック種別を取得／設定します。
    ''' </summary>
    ''' <remarks>設定の詳しい内容は、[ DravaLia.Forms.TextBoxExBase.ErrorCheckTypeList ]を参照ください。</remarks>
    ''' <returns>設定されているエラーチェック種別を返します。</returns>
    ''' <value>エラーチェック種別を設定してください。</value>
    <Browsable(True), DefaultValue(GetType(ErrorCheckTypeList), "None"), Description("エラーチェックの動作を設定します。設定値の詳しい内容は、[ DravaLia.Forms.TextBoxExBase.ErrorCheckTypeList ]を参照してください。"), Category("Extend - エラーチェック")>
    Public Property ErrorCheckType As ErrorCheckTypeList
        Get
            Return _errorCheckType
        End Get
        Set(value As ErrorCheckTypeList)
            _errorCheckType = value
        End Set
    End Property

    ''' <summary>
    ''' エラーチェックパラメータに何がしかの設定がある場合(Numericでマイナス参照によりエラーとする。など)。
    ''' </summary>
    <Browsable(True), DefaultValue(False), Description("エラーチェックでNumericが選択されている場合にマイナスを許可す場合はTrueを設定します。"), Category("Extend - エラーチェック")>
    Public Property IsNumericMinus As Boolean
        Get
            Return _isNumericMinus
        End Get
        Set(value As Boolean)
            _isNumericMinus = value
        End Set
    End Property

    ''' <summary>
    ''' エラーチェックでNumericの場合の整数部入力桁数を設定します。
    ''' </summary>
    ''' <remarks>小数部が使用されていない(MaxNumericSyosu = 0)場合は入力可能な整数部の桁数のみの指定となります。</remarks>
    <Browsable(True), DefaultValue(0), Description("エラーチェックでNumericが選択されている場合の許容される整数部の桁数を設定します。"), Category("Extend - エラーチェック")>
    Public Property MaxNumericSeisu As Integer
        Get
            Return _maxNumericSeisu
        End Get
        Set(value As Integer)
            _maxNumericSeisu = value
        End Set
    End Property

    ''' <summary>
    ''' エラーチェックでNumericの場合の小数部入力桁数を設定します。
    ''' </summary>
    ''' <remarks>小数部は最大18桁まで使用可能です。</remarks>
    <Browsable(True), DefaultValue(0), Description("エラーチェックでNumericが選択されている場合の許容される小数部の桁数を設定します。"), Category("Extend - エラーチェック")>
    Public Property MaxNumericSyosu As Integer
        Get
            Return _maxNumericSyosu
        End Get
        Set(value As Integer)
            _maxNumericSyosu = value
        End Set
    End Property

    ''' <summary>
    ''' エラー内容の格納されている情報の格納領域を取得します。
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property ErrorInfo As InputErrorInfo Implements IInputError.ErrorInfo
        Get
            Return _errorInfo
        End Get
    End Property

    ''' <summary>
    ''' 必須入力チェックを行うか状態を取得／設定します。
    ''' </summary>
    ''' <remarks>状態としてTrueが返された場合は必須入力チェックを行います。</remarks>
    ''' <returns>必須チェックを行う場合にTrueを返します。</returns>
    ''' <value>必須チェックを行う場合はTrueを設定します。</value>
    <Browsable(True), DefaultValue(False), Description("必須入力チェックを行うかを設定します。必須チェックを行う場合はTrueに設定してください。"), Category("Extend - エラーチェック")>
    Public Property IsMustInput As Boolean
        Get
            Return _isMustInput
        End Get
        Set(value As Boolean)
            _isMustInput = value
        End Set
    End Property

    ''' <summary>
    ''' エラープロバイダの表示方法などの設定内容を取得／設定します。
    ''' </summary>
    ''' <remarks>エラープロバイダを表示する種別などを設定します。</remarks>
    ''' <returns>設定されている内容を返します。</returns>
    ''' <value>設定する内容を設定してください。</value>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Description("コントロール独自でエラープロバイダの表示方法を指定する場合に設定する内容です。"), Category("Extend - エラーチェック")>
    Public ReadOnly Property ErrorProviderSetting As InputErrorProviderSetting Implements IInputError.ErrorProviderSetting
        Get
            Return _errorProviderSetting
        End Get
    End Property

    ''' <summary>
    ''' コントロールで処理するエラー処理(動作など)の格納領域を取得します。
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Description("コントロールで処理するエラー処理(動作など)を指定する場合に設定する内容です。"), Category("Extend - エラーチェック")>
    Public ReadOnly Property ErrorSetting As InputErrorSetting Implements IInputError.ErrorSetting
        Get
            Return _errorSetting
        End Get
    End Property

    ''' <summary>
    ''' 入力可能な値の最小値を設定します。
    ''' </summary>
    ''' <remarks>設定した値と[ 大小比較 ]を行います。<para></para>
    ''' 設定内容、[ RangeCheckType ]で[ 比較方法 ]を設定してください。<para></para>
    ''' 尚、[ ErrorCheckType =  Numeric ]等が選択されている場合は数値として大小比較を行います</remarks>
    ''' <value>設定する値を設定してください。(null可)</value>
    ''' <returns>設定されている値を返します。</returns>
    <Browsable(True), DefaultValue(""), Description("入力可能な最小値を設定します。未入力の場合は最小値なしとみなします。また、[ ErrorCheckType = Numeric ]とされている場合は数値として比較を行います。"), Category("Extend - エラーチェック")>
    Public Property RangeMinValue As String
        Get
            Return _rangeMinValue
        End Get
        Set(value As String)
            _rangeMinValue = value
        End Set
    End Property

    ''' <summary>
    ''' 入力可能な値の最大値を設定します。
    ''' </summary>
    ''' <remarks>設定した値と[ 大小比較 ]を行います。<para></para>
    ''' 設定内容、[ RangeCheckType ]で[ 比較方法 ]を設定してください。<para></para>
    ''' 尚、[ ErrorCheckType =  Numeric ]等が選択されている場合は数値として大小比較を行います</remarks>
    ''' <value>設定する値を設定してください。(null可)</value>
    ''' <returns>設定されている値を返します。</returns>
    <Browsable(True), DefaultValue(""), Description("入力可能な最大値を設定します。未入力の場合は最大値なしとみなします。また、[ ErrorCheckType = Numeric ]とされている場合は数値として比較を行います。"), Category("Extend - エラーチェック")>
    Public Property RangeMaxValue As String
        Get
            Return _rangeMaxValue
        End Get
        Set(value As String)
            _rangeMaxValue = value
        End Set
    End Property

    ''' <summary>
    ''' 範囲チェック時の範囲判定方法(以上、未満)を取得／設定します。
    ''' </summary>
    <Browsable(True), DefaultValue(GetType(RangeCheckTypeList), "OverToUnder"), Description("範囲チェックの種別を設定します(以上、以下など)。"), Category("Extend - エラーチェック")>
    Public Property RangeCheckType As RangeCheckTypeList
        Get
            Return _rangeCheckType
        End Get
        Set(value As RangeCheckTypeList)
            _rangeCheckType = value
        End Set
    End Property

    ''' <summary>
    ''' 範囲チェックを行いたいコントロールの設定を行います。[RangeCheckType]で"以上"と"以下"が設定されている場合においてのみ処理を行います。
    ''' </summary>
    <Browsable(True), DefaultValue(GetType(TextBoxExBase), "Nothing"), Description("範囲チェックを行う対象のコントロールを設定してください。範囲チェックは[ 指定したコントロール ] ＜＝ [ このコントロール ]のTextプロパティを比較します。"), Category("Extend - エラーチェック")>
    Public Property ControlRangeCheckTarget As TextBoxExBase
        Get
            Return _controlRangeCheckTarget
        End Get
        Set(value As TextBoxExBase)
            _controlRangeCheckTarget = value
        End Set
    End Property
#End Region

#Region "クリア処理関連のパラメータプロパティの定義"
    ''' <summary>
    ''' コントロール自動クリアタイプを設定します。
    ''' </summary>
    <Browsable(True), DefaultValue(True), Description("自動でクリア処理を行う場合はTrueを設定します。"), Category("Extend - 初期化")>
    Public Property IsControlClear As Boolean Implements IControlClear.IsControlClear
        Get
            Return _isControlClear
        End Get
        Set(value As Boolean)
            _isControlClear = value
        End Set
    End Property

    ''' <summary>
    ''' クリア後に設定する文字を任意に設定します。
    ''' </summary>
    ''' <remarks>ClearTextプロパティがIsControlClear(コントロール自動クリアタイプ)を設定します。</remarks>
    <Browsable(True), DefaultValue(""), Description("自動でクリア処理が行われた場合に設定される文字です"), Category("Extend - 初期化")>
    Public Property ClearText As String
        Get
            Return _clearText
        End Get
        Set(value As String)
            _clearText = value
        End Set
    End Property
#End Region

#Region "体感動作制御関連のパラメータプロパティ定義"
    ''' <summary>
    ''' Enterキークリック時の動作を設定します。
    ''' </summary>
    ''' <remarks>Enterキークリック時に待ち合わせ動作を行ったり保存処理などを行う場合に設定します。<para></para>
    ''' 尚、標準で使用可能なものは[ EnterKeyWaitActions列挙体 ]を参照してください。</remarks>
    <Browsable(True), DefaultValue(GetType(EnterKeyWaitActions), "None"), Description("Enterキーが押された場合に行う待ち合わせ動作を設定します。" & vbCrLf &
                                                                                     "WaitCursor：マウスポインタを砂時計に変更"), Category("Extend - 表示")>
    Public Property EnterKeyWaitAction As EnterKeyWaitActions
        Get
            Return _enterKeyWaitAction
        End Get
        Set(value As EnterKeyWaitActions)
            _enterKeyWaitAction = value
        End Set
    End Property
#End Region

#Region "検索処理関連のパラメータプロパティの定義"
    ''' <summary>
    ''' 検索処理を行う際の動作モードを取得／設定します。
    ''' </summary>
    ''' <remarks>[ DravaLia.Forms.EnumType.ControlSearchModeList ]を参照し、適した項目を選択してください。</remarks>
    ''' <returns>現在の検索モードを返します。</returns>
    ''' <value>検索モードを設定してください。</value>
    <Browsable(True), DefaultValue(GetType(ControlSearchModeList), "None"), Description("検索動作モードを取得／設定します。"), Category("Extend - 検索")>
    Public Property ControlSearchMode As ControlSearchModeList Implements IControlSearch.ControlSearchMode
        Get
            Return _controlSearchMode
        End Get
        Set(value As ControlSearchModeList)
            _controlSearchMode = value
        End Set
    End Property

    ''' <summary>
    ''' 検索処理での検索パラメータ、検索結果情報を格納する領域を取得します。
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Description("検索画面とのやり取りに使用するパラメータを設定してください。"), Category("Extend - 検索")>
    Public ReadOnly Property EasySearchParams As EasySearchWindowParams Implements IControlSearch.EasySearchParams
        Get
            Return _easySearchParams
        End Get
    End Property

    ''' <summary>
    ''' 検索アイコンがクリックされた時にコントロール側で検索動作を行うためハンドラを登録します。
    ''' </summary>
    ''' <param name="ctl">ハンドラを登録するLabelコントロール</param>
    Protected Friend Sub SearchIconClickAddHandler(ctl As LabelExBase) Implements IControlSearch.SearchIconClickAddHandler
        ' 検索アイコンがクリックされた場合のイベントハンドラを追加し後は、コントロール制御に任せる
        AddHandler ctl.SearchIconClick, AddressOf CallSearchIconClick
    End Sub

    ''' <summary>
    ''' 検索処理が許されているならば検索処理を呼び出します。コントロール側でコントロールを支配します。
    ''' </summary>
    ''' <param name="sender">通知元のオブジェクト</param>
    ''' <param name="e">イベントパラメータ</param>
    Public Sub CallSearchIconClick(sender As Object, e As SearchIconClickEventArgs) Implements IControlSearch.CallSearchIconClick
        ' A search started from the icon does nothing on a disabled, hidden or read-only control,
        ' which is the same condition under which UserModified reports False.
        If Enabled = False OrElse Visible = False OrElse Me.ReadOnly = True Then Exit Sub

        ' When several search controls share one icon, only the control that already has focus
        ' responds; the others exit, so one click never starts more than one search.
        If e.isManySearchControl Then
            Dim act = FindForm().ActiveControl
            If act.Equals(Me) = False Then Exit Sub
        Else
            ' For a single control the icon click first takes focus. That runs OnEnter, and it
            ' makes this control the ActiveControl, so the result later assigned to Text is stored
            ' in its unformatted edit form by AutoFormatSetText.
            If FindForm().ActiveControl.Equals(Me) = False Then Me.Focus()
        End If
        ControlSearchExcute()
    End Sub
#End Region

#Region "値の保存復元関連のパラメータプロパティ定義"
    ''' <summary>
    ''' コントロール内容を設定ファイルより復元／保存する場合はTrueを設定します。
    ''' </summary>
    <Browsable(True), DefaultValue(False), Description("コントロール内容(Textプロパティ)を設定ファイルより復元／保存する場合はTrueを設定します。設定ファイルは、[ MyApplication.GetAppDataRoot ] + [ \NorrotoWestCoreControlValues.xml ]に保存されます。また、復元のタイミングはControlClear(クリア時)で行われ、保存のタイミングはErrorCheck(エラーチェック成功時)に行われます。"), Category("Extend - 保存／復元")>
    Public Property IsControlValueManagement As Boolean Implements IControlValueManagement.IsControlValueManagement
        Get
            Return _isControlValueManagement
        End Get
        Set(value As Boolean)
            _isControlValueManagement = value
        End Set
    End Property

    ''' <summary>
    ''' ControlValueAccessKeyを参照し、[ OriginalKey ]が設定されている場合に使用するキー文字列を設定します。
    ''' </summary>
    <Browsable(True), DefaultValue(GetType(ControlValueAccessKeyList), "UniqueKey"), Description("コントロール内容を設定ファイルに保存、復元する場合に使用するアクセスキーを設定してください。"), Category("Extend - 保存／復元")>
    Public Property ControlValueAccessKey As ControlValueAccessKeyList Implements IControlValueManagement.ControlValueAccessKey
        Get
            Return _controlValueAccessKey
        End Get
        Set(value As ControlValueAccessKeyList)
            _controlValueAccessKey = value
        End Set
    End Property

    ''' <summary>
    ''' ControlValueAccessKeyを参照し、[ OriginalKey ]が設定されている場合に使用するキー文字列を設定します。
    ''' </summary>
    <Browsable(True), DefaultValue(""), Description("[ ControlValueAccessKey = OriginalKey ]とした場合は、ここで使用するキー文字列を設定してください。ここで指定されたキー文字列で設定が保存されるので複数のコントロールで保存内容を共有できます。"), Category("Extend - 保存／復元")>
    Public Property ControlValueOriginalKey As String Implements IControlValueManagement.ControlValueOriginalKey
        Get
            Return _controlValueOriginalKey
        End Get
        Set(value As String)
            _controlValueOriginalKey = value
        End Set
    End Property
#End Region

#End Region

#Region "内部参照動作"
    ''' <summary>
    ''' 離れる前のフォーカスを持っているコントロールのテキスト(＊入力関連コントロールに限る)
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property TextForLeaving As String
        Get
            Return _textForLeaving
        End Get
    End Property

    ''' <summary>
    ''' 離れた後のフォーカスを持っているコントロールのテキスト(＊入力関連コントロールに限る)
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property TextForLeaved As String
        Get
            Return _textForLeaved
        End Get
    End Property

    ''' <summary>
    ''' 取得する前のフォーカスを持っているコントロールのテキスト(＊入力関連コントロールに限る)
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property TextForEnterring As String
        Get
            Return _textForEnterring
        End Get
    End Property

    ''' <summary>
    ''' 取得した後のフォーカスを持っているコントロールのテキスト(＊入力関連コントロールに限る)
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property TextForEnterred As String
        Get
            Return _textForEnterred
        End Get
    End Property

    ''' <summary>
    ''' コントロール内のユーザ操作によりデータ内容が変更されているか状態を取得します。
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property UserModified As Boolean Implements IUserModified.UserModified
        Get
            If Me.Enabled = False OrElse Me.Visible = False OrElse Me.ReadOnly = True Then
                Return False
            End If

            If Me.Text = _modifiedValue Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' エラーチェックを行います。
    ''' </summary>
    ''' <returns>エラーが検出されない場合にTrueを返します。</returns>
    Public Function ErrorCheck() As Boolean Implements IInputError.ErrorCheck
        ' エラー情報の初期化
        ClearErrorItem()

        ' 制御が必要な場合はErrorCheckingイベントを呼び出し
        Dim iecing As ErrorCheckingEventArgs = New ErrorCheckingEventArgs
        ' ErrorChecking is raised before IsNeedControlAutoCheck, so its handlers run even when the
        ' automatic check is then skipped. The skip path saves the value and returns True without
        ' raising ErrorCheckResult, while the cancel, empty-input, failed and passed paths all
        ' raise it. ClearErrorItem has already run, so each call starts from an empty ErrorInfo.
        RaiseEvent ErrorChecking(Me, iecing)

        ' コントロール処理を行うかを判定
        If SharedControl.IsNeedControlAutoCheck(Me, ErrorSetting, Me.ReadOnly) = False Then
            ' チェックをスルーしても値を設定するようにする
            If IsControlValueManagement Then ControlValueWrite()

            ' チェック完了で返す
            Return True
        End If

        ' 独自の処理で完結する場合はキャンセル許可としているまま
        If iecing.Cancel = True Then
            ' 値の保存処理を行う
            If IsControlValueManagement Then ControlValueWrite()

            ' 親に処理が終わったことを伝える。
            RaiseEvent ErrorCheckResult(Me, New ErrorCheckResultEventArgs(Me))

            ' チェック完了で返す
            Return True
        End If

        ' Empty optional input succeeds here without running MyErrorCheck or raising ErrorChecked.
        ' Setting ForceErrorChecked sends it on instead: MyErrorCheck returns True for empty
        ' optional text, and ErrorChecked handlers then decide whether the input is acceptable.
        If IsMustInput = False AndAlso Me.Text.Length = 0 AndAlso ForceErrorChecked = False Then
            ' 必須入力なしで入力がないならば
            ' 値の保存処理を行う
            If IsControlValueManagement Then ControlValueWrite()

            ' 親に処理が終わったことを伝える。
            RaiseEvent ErrorCheckResult(Me, New ErrorCheckResultEventArgs(Me))

            ' チェック完了で返す
            Return True
        End If

        ' コントロール内部でのエラーチェックを行う
        If MyErrorCheck() = False Then
            ' 親に処理が終わったことを伝える。
            RaiseEvent ErrorCheckResult(Me, New ErrorCheckResultEventArgs(Me))

            ' Neither failure path calls ControlValueWrite, so a stored value is only replaced by
            ' text that passed the check or by a path that skipped it.
            Return False
        End If

        '処理完了のEventを発生させる
        Dim iced As ErrorCheckedEventArgs = New ErrorCheckedEventArgs
        ' ErrorChecked handlers can add messages to iced.ErrorMessage, and any message makes the
        ' whole check fail. ErrorCheckResult is raised after those messages are copied into
        ' ErrorInfo, so its handlers see them.
        RaiseEvent ErrorChecked(Me, iced)

        ' 異常が検出された場合は
        If iced.ErrorMessage.Count > 0 Then
            ' チェックエラー情報を追加
            For Each errMsg As String In iced.ErrorMessage
                ' Messages from ErrorChecked handlers join ErrorInfo in the order the handlers
                ' added them.
                _errorInfo.AddError(errMsg)
            Next
            ' The error provider is updated once, after all handler messages have been added, so
            ' it shows them together.
            Me.MyForm.MyErrProvider.SetError(Me, _errorInfo(vbCrLf), _errorProviderSetting)

            ' 処理結果を返す
            RaiseEvent ErrorCheckResult(Me, New ErrorCheckResultEventArgs(Me))
            Return False
        End If

        ' 値の保存処理を行う
        If IsControlValueManagement Then ControlValueWrite()

        ' Reached only when both MyErrorCheck and the ErrorChecked handlers found nothing, and
        ' only after the value has been saved.
        RaiseEvent ErrorCheckResult(Me, New ErrorCheckResultEventArgs(Me))
        Return True
    End Function

    ''' <summary>
    ''' Replaces ErrorInfo with a new instance rather than emptying it, so a reference taken earlier
    ''' from ErrorInfo keeps the old messages.
    ''' </summary>
    Public Sub ClearErrorItem() Implements IInputError.ClearErrorItem
        ' 保持しているエラー内容をクリアする
        _errorInfo = New InputErrorInfo

        ' Clears the icon through MyForm, so calling this on a control that is not on a FormExBase
        ' fails.
        Me.MyForm.MyErrProvider.SetError(Me, "")
    End Sub

    ''' <summary>
    ''' Errors are cleared before ControlClearing is raised, so they disappear even when a handler
    ''' cancels the clear.
    ''' </summary>
    Public Sub ControlClear() Implements IControlClear.ControlClear
        ' エラーチェック情報のクリア
        ClearErrorItem()

        ' クリア処理開始イベント
        Dim args As ControlClearingEventArgs = New ControlClearingEventArgs
        ' When not cancelled, the clear writes ClearText to MyBase.Text without formatting, and
        ' ControlValueRead may then overwrite it with the stored value; the stored value goes
        ' through the Text setter and is formatted.
        RaiseEvent ControlClearing(Me, args)

        ' キャンセルされたならばクリア処理終了
        If args.Cancel Then Exit Sub

        ' クリア処理
        If Me.IsControlClear Then MyBase.Text = _clearText

        ' 値の読み込み処理を行う
        If IsControlValueManagement Then ControlValueRead()

        ' クリア後処理完了イベント
        Dim args2 As ControlClearedEventArgs = New ControlClearedEventArgs
        ' Raised only for a clear that was not cancelled, after any stored value has been
        ' restored, so its handlers see the final text.
        RaiseEvent ControlCleared(Me, args2)
    End Sub

    Public Sub UserModifiedReset() Implements IUserModified.UserModifiedReset
        ' Takes the formatted value from the Text getter, the same form UserModified later
        ' compares against.
        _modifiedValue = Me.Text
    End Sub

    ''' <summary>
    ''' 検索処理を実行する指示を出します。
    ''' </summary>
    Public Sub ControlSearchExcute() Implements IControlSearch.ControlSearchExcute
        ' カーソル回転開始
        Cursor.Current = Cursors.WaitCursor

        ' The Finally restores the cursor on every path, including the early exit for UserSearch
        ' and any exception thrown by a dialog or handler.
        Try
            ' UserSearch hands the whole search to UserControlSearch handlers; ControlSearching
            ' and ControlSearched are not raised in this mode.
            If _controlSearchMode = ControlSearchModeList.UserSearch Then
                Dim us = New UserControlSearchEventArgs
                RaiseEvent UserControlSearch(Me, us)
                Exit Sub
            End If

            ' 検索モードを設定(必要に応じて独自設定に切り替えています)
            Dim ce = New ControlSearchingEventArgs
            ' The Select below reads _controlSearchMode after this event, so a handler that
            ' changes ControlSearchMode switches the dialog that opens. The Org modes also take
            ' their dialog objects from this event's arguments.
            RaiseEvent ControlSearching(Me, ce)

            Select Case _controlSearchMode
                Case ControlSearchModeList.EasySearch
                    ' かんたん検索画面の表示、検索を行う
                    Using ew As EasySearchWindow = New EasySearchWindow()
                        ' The window receives this control's own EasySearchWindowParams object, so
                        ' the selection and cancel flag it writes are read back from
                        ' _easySearchParams after the dialog closes.
                        ew.EsParams = _easySearchParams
                        ew.SemiAutoSearchExcute = AddressOf SemiAutoSearchExcute
                        ew.ShowDialog(Me.FindForm)

                        ' 検索して何がしかを選択していた場合は処理を行う
                        If _easySearchParams.IsSearchCancel = False Then
                            ' The selected value is written through Text, then checked at once, so
                            ' a bad selection shows its error immediately; SelectAll leaves it
                            ' ready to be overtyped.
                            Me.Text = _easySearchParams.ResultSelectValue.ToString
                            ErrorCheck()
                            Me.SelectAll()
                        End If

                        Dim args = New ControlSearchedEventArgs(_easySearchParams)
                        RaiseEvent ControlSearched(Me, args)
                    End Using
                Case ControlSearchModeList.CalendarSearch
                    ' カレンダ検索画面の表示、検索を行う
                    Using cw As CalendarWindow = New CalendarWindow

                        ' 現在の自コントロールの日付内容から初期選択日付を作る
                        Dim dat As DateTime = New DateTime
                        ' The starting date comes from the formatted Text getter. Text that does
                        ' not parse leaves the calendar's own initial date in place.
                        If DateTime.TryParse(Me.Text, dat) Then
                            cw.InitDateToDate = dat
                        End If

                        ' 検索画面の表示
                        cw.ShowDialog(Me.FindForm())

                        ' 検索して何がしかを選択していた場合は処理を行う
                        If cw.IsDateSelect = True Then
                            Me.Text = cw.SelectDateToString
                            ErrorCheck()
                            Me.SelectAll()
                        End If

                        ' ControlSearched is raised whether or not a date was chosen, and it
                        ' carries _easySearchParams even for a calendar search.
                        Dim args = New ControlSearchedEventArgs(_easySearchParams)
                        RaiseEvent ControlSearched(Me, args)
                    End Using
                Case ControlSearchModeList.OpenFileSearchForCsv
                    Dim result As String = SharedControl.ShowOpenFileDialogCsv(Me.Text)
                    ExcuteSearchDialog(result)
                Case ControlSearchModeList.OpenFileSearchForTxt
                    Dim result As String = SharedControl.ShowOpenFileDialogTxt(Me.Text)
                    ExcuteSearchDialog(result)
                Case ControlSearchModeList.OpenFileSearchForAll
                    Dim result As String = SharedControl.ShowOpenFileDialogAll(Me.Text)
                    ExcuteSearchDialog(result)
                Case ControlSearchModeList.OpenFileSearchForOrg
                    ' Uses the dialog a ControlSearching handler placed on the event arguments,
                    ' with the current text as the starting path.
                    Dim result As String = SharedControl.ShowOpenFileDialog(ce.OpenFileSearchDialog, Me.Text)
                    ExcuteSearchDialog(result)
                Case ControlSearchModeList.SaveFileSearchForCsv
                    Dim result As String = SharedControl.ShowSaveFileDialogCsv(Me.Text)
                    ExcuteSearchDialog(result)
                Case ControlSearchModeList.SaveFileSearchForTxt
                    Dim result As String = SharedControl.ShowSaveFileDialogTxt(Me.Text)
                    ExcuteSearchDialog(result)
                Case ControlSearchModeList.SaveFileSearchForAll
                    Dim result As String = SharedControl.ShowSaveFileDialogAll(Me.Text)
                    ExcuteSearchDialog(result)
                Case ControlSearchModeList.SaveFileSearchForOrg
                    Dim result As String = SharedControl.ShowSaveFileDialog(ce.SaveFileSearchDialog, Me.Text)
                    ExcuteSearchDialog(result)
                Case ControlSearchModeList.FolderBrowserSearchForRaed
                    Dim result As String = SharedControl.ShowFolderBrowserDialogRead(Me.Text)
                    ExcuteSearchDialog(result)
                Case ControlSearchModeList.FolderBrowserSearchForWrite
                    Dim result As String = SharedControl.ShowFolderBrowserDialogWrite(Me.Text)
                    ExcuteSearchDialog(result)
                Case ControlSearchModeList.FolderBrowserSearchForOrg
                    Dim result As String = SharedControl.ShowFolderBrowserDialog(ce.FolderBrowserSearchDialog, Me.Text)
                    ExcuteSearchDialog(result)
            End Select
        Finally
            ' カーソル回転停止
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' 検索処理を行い結果が得られればコントロールの内容を更新し、後処理（イベント呼び出し）を行います。
    ''' </summary>
    ''' <param name="result">検索結果の文字列</param>
    Private Sub ExcuteSearchDialog(result As String)
        ' An empty result is how every dialog helper above reports a cancel: the text is left
        ' untouched and no check runs, but ControlSearched is still raised below.
        If result <> "" Then
            ' コントロール内容の更新
            Me.Text = result
            ErrorCheck()
            Me.SelectAll()
        End If

        Dim args = New ControlSearchedEventArgs(_easySearchParams)
        RaiseEvent ControlSearched(Me, args)
    End Sub

    Public Sub ControlValueRead() Implements IControlValueManagement.ControlValueRead
        Dim result As String = MyForm.ControlValueRead(Me)
        ' Nothing means no value is stored, so the cleared text stays. An empty string is applied,
        ' and any value passes through the auto-format setter.
        If result Is Nothing = False Then Me.Text = result
    End Sub

    Public Sub ControlValueWrite() Implements IControlValueManagement.ControlValueWrite
        ' Stores the formatted Text getter value, for example a Numeric value without commas, so
        ' ControlValueRead later writes it back through the setter and it is formatted again.
        MyForm.ControlValueWrite(Me, Me.Text)
    End Sub
#End Region

#Region "プロパティ定義（オーバーライド）"
    ''' <summary>
    ''' 書式設定などが反映されたText内容のやり取りを行います。
    ''' </summary>
    <DefaultValue("")>
    Public Overloads Property Text As String
        Get
            ' Each read reformats MyBase.Text through AutoFormatGetText, so the value returned can
            ' differ from what is displayed, such as a date completed from a two-digit shortcut.
            Return AutoFormatGetText()
        End Get
        Set(value As String)
            ' Writes go through AutoFormatSetText. Because the property hides the base Text, code
            ' that holds the control as a Control or TextBox bypasses both the getter and the
            ' setter formatting.
            MyBase.Text = AutoFormatSetText(value)
        End Set
    End Property

    Public Overloads Property MaxLength As Integer
        Get
            Return MyBase.MaxLength
        End Get
        Set(value As Integer)
            MyBase.MaxLength = value
            ' Only this setter updates _baseMaxLength. The focus handlers write MyBase.MaxLength,
            ' so they change the live limit without losing the value set here.
            _baseMaxLength = value
        End Set
    End Property
#End Region

#Region "内部イベント設定"

    ''' <summary>
    ''' The Enter and Tab conversion below runs only when AutoCompleteMode is not None.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)

        If Me.DesignMode Then Exit Sub

        ' 入力サポートありの場合
        If Me.AutoCompleteMode = AutoCompleteMode.None Then Exit Sub

        ' Keys.Enter and Keys.Tab have the codes 13 and 9, which are the carriage-return and tab
        ' characters, so ChrW gives OnKeyPress the character it would receive for those keys.
        If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Tab Then
            ' EnterキーならばOnKeyPressイベントを発生させます。
            OnKeyPress(New KeyPressEventArgs(ChrW(e.KeyCode)))
        End If
    End Sub

    ''' <summary>
    ''' OnKeyPressイベント
    ''' </summary>
    ''' <param name="e">キープレスイベント引数</param>
    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        ' In the designer the key goes straight to the base class, with no filtering and no
        ' validation.
        If Me.DesignMode = True Then
            MyBase.OnKeyPress(e)
            Exit Sub
        End If

        ' Cleared at the start of each key press so only a move started by this key press can
        ' suppress the next validation. If MaxLengthSJisKeyPress reports the key as dealt with,
        ' the method returns without calling the base, so KeyPress handlers do not see that key.
        _isCancelValidateCheck = False

        ' IsMaxLengthがtrueの場合はキー入力を制御し文字数のコントロールをする
        If SharedControl.MaxLengthSJisKeyPress(MyBase.Text, Me.MaxLength, Me.SelectedText, e, _isMaxLengthSJis) Then
            ' 入力完了
            Exit Sub
        End If

        ' エラーチェックタイプによる制御を行う
        If ErrorCheckKeyPress(e) Then
            ' 入力ができないタイミングならば割り込み
            e.Handled = True
            ' A rejected character is marked handled and the base is skipped, so it is neither
            ' inserted nor passed to KeyPress handlers.
            Exit Sub
        End If

        ' リターンキー入力時は[ 項目移動 ]を行う
        ' タブキーならば、次のコントロールにフォーカスを移す
        If SharedControl.IsKeyPressEnterOrTabKey(e) Then
            ' Every exit from the Try, including the early one on a failed check, ends the wait
            ' action through the Finally.
            EnterKeyWaitActionStart()
            Try
                ' In a multiline box the Enter key is left unhandled, so the TextBox can still
                ' insert it.
                If Me.Multiline = False Then
                    e.Handled = True    ' ピーッという警告音を鳴らさないようにする
                End If

                ' エラーチェックを行う
                If ErrorCheckByControl() = False Then
                    ' On failure focus stays here with the text selected by ErrorCheckByControl,
                    ' and KeyPressEnter is not raised.
                    Exit Sub
                End If

                ' KeyPressEnter イベントの発生によりフォーム側に制御を渡す。
                Dim args As KeyPressEnterEventArgs = New KeyPressEnterEventArgs
                RaiseEvent KeyPressEnter(Me, args)

                ' 項目移動処理
                If Me._myControlSetting.IsMoveEnterKey Then
                    ' A handler that sets MoveCancel keeps focus on this control, yet
                    ' EnterKeyMoveClick still runs and the base KeyPress is still skipped.
                    If args.MoveCancel = False Then
                        ' Validateイベントを発生させない場合は独自のエラーチェック後に処理を行う
                        _isCancelValidateCheck = True
                        ' The direction argument is Not ShiftKeyDown, so Shift+Enter or Shift+Tab
                        ' moves to the previous control. The flag set just before this makes the
                        ' Validating that the move triggers skip a second ErrorCheck.
                        Me.FindForm.SelectNextControl(Me, Not My.Computer.Keyboard.ShiftKeyDown, True, True, True)
                    End If

                    SharedControl.EnterKeyMoveClick(Me.FindForm)

                    ' 終了
                    Exit Sub
                End If
            Finally
                EnterKeyWaitActionEnd()
            End Try
        End If

        ' Reached for ordinary characters, and for Enter or Tab when IsMoveEnterKey is off and the
        ' check passed.
        MyBase.OnKeyPress(e)
    End Sub

    ''' <summary>
    ''' Validation runs only outside the designer, when IsErrorCheckValidate is on, when
    ''' SharedControl has not suspended it for this control, and when OnKeyPress has not just
    ''' checked and moved.
    ''' </summary>
    Protected Overrides Sub OnValidating(e As System.ComponentModel.CancelEventArgs)
        Try
            ' Validateにエラーチェックを掛ける設定が有効で、Validateイベントを発生しないフラグが立っていない場合のみチェックする
            If Me.DesignMode = False AndAlso _isErrorCheckValidate AndAlso SharedControl.GetSuspendCheckValidate(Me) = False AndAlso _isCancelValidateCheck = False Then
                ' The result is not used to set e.Cancel, so focus can still leave an invalid
                ' control; the error appears only through the error provider.
                ErrorCheckByControl()
            End If

            MyBase.OnValidating(e)
        Finally
            ' Reset in Finally, so the skip applies to exactly one Validating even if a handler
            ' throws.
            _isCancelValidateCheck = False
        End Try
    End Sub

    ''' <summary>
    ''' テキストが変更された場合の動作を登録。
    ''' </summary>
    Protected Overrides Sub OnTextChanged(e As EventArgs)
        ' In the designer the text is neither trimmed nor converted.
        If Me.DesignMode Then
            MyBase.OnTextChanged(e)
            Exit Sub
        End If

        ' Truncation runs before conversion. Each of them may assign MyBase.Text, which re-enters
        ' this method; the nested call finds nothing more to change, so the recursion stops after
        ' one level.
        MaxLengthTextChanged()
        AutoCastTextChanged()
        MyBase.OnTextChanged(e)
    End Sub

    ''' <summary>
    ''' フォーカスを得た場合の動作を登録。
    ''' </summary>
    Protected Overrides Sub OnEnter(e As EventArgs)
        ' AutoFormatEnter runs before SelectAll, so the selection covers the stripped edit text
        ' rather than the display text.
        If Me.DesignMode = False Then
            AutoFormatEnter()

            If _isSelectAll Then
                Me.SelectAll()
            End If

            ' Taken after the edit form has been set up but before Enter handlers run. The value
            ' is read through the Text getter, so it is the formatted view.
            _textForEnterring = Me.Text
        End If

        Try
            MyBase.OnEnter(e)
        Finally
            ' Recorded in Finally, so the post-handler snapshot is taken even when an Enter
            ' handler throws.
            _textForEnterred = Me.Text
        End Try
    End Sub

    ''' <summary>
    ''' フォーカスが離れる場合の動作を登録。
    ''' </summary>
    Protected Overrides Sub OnLeave(e As EventArgs)
        ' The display format is reapplied before Leave handlers run, so both snapshots show the
        ' formatted text.
        If Me.DesignMode = False Then
            AutoFormatLeave()
            _textForLeaving = Me.Text
        End If

        Try
            MyBase.OnLeave(e)
        Finally
            _textForLeaved = Me.Text
        End Try
    End Sub


    ''' <summary>
    ''' Marking Tab as an input key stops the form from treating it as focus navigation, so the Tab
    ''' key reaches OnKeyDown and OnKeyPress, which then check and move focus themselves.
    ''' </summary>
    Protected Overrides Sub OnPreviewKeyDown(e As System.Windows.Forms.PreviewKeyDownEventArgs)
        If Me.DesignMode Then
            MyBase.OnPreviewKeyDown(e)
            Exit Sub
        End If

        ' TABキーをキー制御で扱わない場合はすぐ終了となる
        If _isControlTabKey = False Then
            MyBase.OnPreviewKeyDown(e)
            Exit Sub
        End If

        ' TABキーであれば入力キーとして扱う（TABキーの制御を横取りする）
        If e.KeyCode = Keys.Tab Then
            e.IsInputKey = True
        End If

        MyBase.OnPreviewKeyDown(e)
    End Sub

#End Region

#Region "内部処理関数群"

    ''' <summary>
    ''' テキストが変更されたときの制御処理（実体）
    ''' </summary>
    Private Function MaxLengthTextChanged() As Boolean
        ' With the byte limit off, the TextBox's own character-count MaxLength is the only limit.
        If _isMaxLengthSJis = False Then Return False

        ' Compares the byte count from SharedString.GetByteCountUni with whatever MyBase.MaxLength
        ' currently is. While focused that is the edit length set by AutoFormatEnter, so a paste
        ' longer than the edit form is cut back.
        If SharedString.GetByteCountUni(MyBase.Text) > Me.MaxLength Then

            ' カーソル位置を記録し後でそこへ戻る
            Dim pos As Integer = Me.SelectionStart
            MyBase.Text = SharedString.ByteSubStringUni(MyBase.Text, Me.MaxLength)
            ' The caret returns to where it was if that position is within MaxLength; otherwise it
            ' goes to MaxLength.
            If 0 <= pos And pos <= Me.MaxLength Then
                Me.SelectionStart = pos
            Else
                Me.SelectionStart = Me.MaxLength
            End If

            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' 入力内容の自動変換などを行います。
    ''' </summary>
    Private Sub AutoCastTextChanged()
        ' Only the four character check types change the text here; Number, Numeric and every
        ' other type leave it as typed.
        If _isAutoCast = False Then Exit Sub

        Dim str As String = MyBase.Text
        Select Case _errorCheckType
            Case ErrorCheckTypeList.NarrowChar
                ' 半角設定
                str = StrConv(str, VbStrConv.Narrow)
            Case ErrorCheckTypeList.WideChar
                ' 全角設定
                str = StrConv(str, VbStrConv.Wide)
            Case ErrorCheckTypeList.LowerNarrowChar
                ' 小文字半角設定
                str = StrConv(StrConv(str, VbStrConv.Narrow), VbStrConv.Lowercase)
            Case ErrorCheckTypeList.UpperNarrowChar
                ' 大文字半角設定
                str = StrConv(StrConv(str, VbStrConv.Narrow), VbStrConv.Uppercase)
            Case ErrorCheckTypeList.Number
                ' 数値はそのまま
            Case ErrorCheckTypeList.Numeric
                ' 数値はそのまま
        End Select

        If MyBase.Text <> str Then
            ' カーソル位置を記録し、変換で増減した文字数だけずらして戻る
            Dim pos As Integer = Me.SelectionStart + str.Length - MyBase.Text.Length
            MyBase.Text = str
            If 0 <= pos And pos <= Me.MaxLength Then
                Me.SelectionStart = pos
            Else
                Me.SelectionStart = Me.MaxLength
            End If
        End If
    End Sub

    ''' <summary>
    ''' キー入力時に入力できる内容の制限をかけます。
    ''' </summary>
    ''' <param name="e">キープレスイベント引数</param>
    ''' <returns>入力を許可しない場合はTrueを返します。</returns>
    Private Function ErrorCheckKeyPress(ByVal e As KeyPressEventArgs) As Boolean
        ' With no check type every character is accepted, and so are the keys
        ' SharedControl.IsKeyPressSystemKey recognises.
        If _errorCheckType = ErrorCheckTypeList.None Then
            Return False
        End If

        ' システムキーの場合は制御しない
        If SharedControl.IsKeyPressSystemKey(e) Then
            Return False
        End If

        ' Only the single typed character is examined. Whole-value rules such as digit counts, the
        ' position of '-' or '.', and date validity are left to MyErrorCheck.
        Dim str As String = e.KeyChar.ToString
        ' エラーチェックタイプによる制御を行う
        Select Case _errorCheckType
            Case ErrorCheckTypeList.Number
                ' 整数チェック
                If SharedCheck.IsNumber(str) = False Then
                    Return True
                End If
            ' Digits are always allowed; '-' only when IsNumericMinus is set, and '.' only when
            ' MaxNumericSyosu is above zero. Where those characters appear is not checked at this
            ' point.
            Case ErrorCheckTypeList.Numeric
                ' 小数チェック
                If System.Text.RegularExpressions.Regex.IsMatch(str, "^[0-9]$") = False Then
                    ' マイナス制御あり小数部か？
                    ' ドット制御あり小数かを判定
                    Dim ishit As Boolean = False
                    If _isNumericMinus Then
                        If str = "-" Then ishit = True
                    End If
                    If _maxNumericSyosu > 0 Then
                        If str = "." Then ishit = True
                    End If
                    If ishit = False Then
                        Return True
                    End If
                End If
            ' Without AutoCast a wide character is rejected outright. With it, the narrow form is
            ' tested instead, so a full-width 'Ａ' becomes 'A' and is accepted.
            Case ErrorCheckTypeList.NarrowChar
                ' 半角チェック

                ' 半角変換可能性をチェック
                Dim castStr As String = str
                If _isAutoCast = True Then
                    castStr = StrConv(str, VbStrConv.Narrow)
                End If

                ' 半角チェック
                If SharedCheck.IsNarrowChar(castStr) = False Then
                    Return True
                End If

                ' 半角文字への自動変換実施
                If str <> castStr AndAlso castStr.Length = 1 Then
                    ' A single-character conversion replaces the typed character in place. A longer
                    ' one is left to AutoCastTextChanged.
                    e.KeyChar = Char.Parse(castStr)
                End If
            Case ErrorCheckTypeList.WideChar
                ' 全角チェック

                ' 全角変換可能性をチェック
                Dim castStr As String = str
                If _isAutoCast = True Then
                    castStr = StrConv(str, VbStrConv.Wide)
                End If

                ' 全角チェック
                If SharedCheck.IsWideChar(castStr) = False Then
                    Return True
                End If

                ' 全角文字への自動変換実施
                If str <> castStr Then
                    e.KeyChar = Char.Parse(castStr)
                End If
            Case ErrorCheckTypeList.LowerNarrowChar
                ' 小文字半角チェック

                ' 半角小文字変換可能性をチェック
                Dim castStr As String = str
                If _isAutoCast = True Then
                    castStr = StrConv(StrConv(str, VbStrConv.Narrow), VbStrConv.Lowercase)
                End If


                ' 小文字半角チェック
                If SharedCheck.IsNarrowChar(castStr) = False Or SharedCheck.IsLowerChar(castStr) = False Then
                    Return True
                End If

                ' 半角小文字文字への自動変換実施
                If str <> castStr AndAlso castStr.Length = 1 Then
                    e.KeyChar = Char.Parse(castStr)
                End If
            Case ErrorCheckTypeList.UpperNarrowChar
                ' 大文字半角チェック

                ' 半角大文字変換可能性をチェック
                Dim castStr As String = str
                If _isAutoCast = True Then
                    castStr = StrConv(StrConv(str, VbStrConv.Narrow), VbStrConv.Uppercase)
                End If

                ' 半角大文字チェック
                If SharedCheck.IsNarrowChar(castStr) = False Or SharedCheck.IsUpperChar(castStr) = False Then
                    Return True
                End If

                ' 半角大文字文字への自動変換実施
                If str <> castStr AndAlso castStr.Length = 1 Then
                    e.KeyChar = Char.Parse(castStr)
                End If
            ' All four date types share one per-key rule, whatever the length of the date format.
            Case ErrorCheckTypeList.DateYYYYMMDD, ErrorCheckTypeList.DateYYYYMM, ErrorCheckTypeList.DateYYMMDD, ErrorCheckTypeList.DateMMDD
                ' 日付チェック(yyyy/MM/dd)
                str.Replace("/", "")
                If SharedCheck.IsNumber(CStr(str)) = False Then
                    Return True
                End If

        End Select

        Return False
    End Function

    ''' <summary>
    ''' Reads the formatted Text getter, so the checks see shortcut-completed dates and comma-free
    ''' numbers rather than the raw MyBase.Text. The checks run in a fixed order: required input,
    ''' type, range, length, then the comparison with another control; the first failure records one
    ''' message and returns.
    ''' </summary>
    Private Function MyErrorCheck() As Boolean
        Dim wText As String = Me.Text

        ' 必須入力チェック
        If _isMustInput AndAlso wText.Length = 0 Then
            SetErrorItem(MyForm.MyErrMessage.ErrMsgMustInput)
            Return False
        End If
        ' Empty optional input passes here, before the range, length and other-control checks.
        If wText.Length = 0 Then
            Return True
        End If

        ' エラーチェックタイプによる制御を行う
        Select Case _errorCheckType
            ' Under the ZipCode format the separators are removed first, so only the digits are
            ' tested.
            Case ErrorCheckTypeList.Number
                ' 整数チェック

                ' [ UnitZipCode ]による書式設定を行っている場合は[ - ]を取り除き判定を行う
                If Me.IsAutoFormat = AutoFormatList.ZipCode Then wText = SharedFormat.ZipUnF(wText)

                If SharedCheck.IsNumber(CStr(wText)) = False Then
                    SetErrorItem(MyForm.MyErrMessage.ErrMsgNumberOnly)
                    Return False
                End If
            Case ErrorCheckTypeList.Numeric
                ' 小数チェック
                If SharedCheck.IsNumeric(wText, _isNumericMinus, _maxNumericSeisu, _maxNumericSyosu) = False Then
                    ' $param1$ and $param2$ receive the integer and decimal digit limits, and
                    ' $param3$ receives the Japanese text for whether a minus sign is allowed.
                    Dim nmemsg = MyForm.MyErrMessage.ErrMsgNumericOnly
                    nmemsg = nmemsg.Replace("$param1$", _maxNumericSeisu.ToString)
                    nmemsg = nmemsg.Replace("$param2$", _maxNumericSyosu.ToString)
                    If _isNumericMinus Then
                        nmemsg = nmemsg.Replace("$param3$", "入力可能")
                    Else
                        nmemsg = nmemsg.Replace("$param3$", "入力不可")
                    End If
                    SetErrorItem(nmemsg)
                    Return False
                End If
            Case ErrorCheckTypeList.NarrowChar
                ' 半角チェック
                If SharedCheck.IsNarrowChar(wText) = False Then
                    SetErrorItem(MyForm.MyErrMessage.ErrMsgNarrowCharOnly)
                    Return False
                End If
            Case ErrorCheckTypeList.WideChar
                ' 全角チェック
                If SharedCheck.IsWideChar(wText) = False Then
                    SetErrorItem(MyForm.MyErrMessage.ErrMsgWideCharOnly)
                    Return False
                End If
            Case ErrorCheckTypeList.LowerNarrowChar
                ' 半角小文字チェック
                If SharedCheck.IsNarrowChar(wText) = False Or SharedCheck.IsLowerChar(wText) = False Then
                    SetErrorItem(MyForm.MyErrMessage.ErrMsgLowerNarrowCharOnly)
                    Return False
                End If
            Case ErrorCheckTypeList.UpperNarrowChar
                ' 半角大文字チェック
                If SharedCheck.IsNarrowChar(wText) = False Or SharedCheck.IsUpperChar(wText) = False Then
                    SetErrorItem(MyForm.MyErrMessage.ErrMsgUpperNarrowCharOnly)
                    Return False
                End If
            Case ErrorCheckTypeList.DateYYYYMMDD
                ' 日付チェック(yyyy/MM/dd)
                If SharedCheck.IsLongDateF(wText) = False Then
                    SetErrorItem(MyForm.MyErrMessage.ErrMsgNoDateYYYYMMDD)
                    Return False
                End If
            Case ErrorCheckTypeList.DateYYYYMM
                ' 日付チェック(yyyy/MM）
                If SharedCheck.IsShortDateF(wText) = False Then
                    SetErrorItem(MyForm.MyErrMessage.ErrMsgNoDateYYYYMM)
                    Return False
                End If
            ' Checks only the shape: two digits for the year, a month from 01 to 12 and a day from
            ' 01 to 31. For example, month 13 fails the pattern.
            Case ErrorCheckTypeList.DateYYMMDD
                ' 日付チェック(yy/MM/dd)
                If System.Text.RegularExpressions.Regex.IsMatch(wText, "^[0-9][0-9]/(0[1-9]|10|11|12)/(31|[123]0|[012][1-9])$") = False Then
                    SetErrorItem(MyForm.MyErrMessage.ErrMsgNoDateYYMMDD)
                    Return False
                End If
            Case ErrorCheckTypeList.DateMMDD
                ' 日付チェック(MM/dd)
                If System.Text.RegularExpressions.Regex.IsMatch(wText, "^(0[1-9]|10|11|12)/(31|[123]0|[012][1-9])$") = False Then
                    SetErrorItem(MyForm.MyErrMessage.ErrMsgNoDateMMDD)
                    Return False
                End If
            ' FilePath reports the file-existence message, while SaveFilePath and DirectoryPath
            ' both report the directory message.
            Case ErrorCheckTypeList.FilePath
                ' ファイルパス判定

                If SharedCheck.IsFilePath(wText) = False Then
                    SetErrorItem(MyForm.MyErrMessage.ErrMsgFileExists)
                    Return False
                End If
            Case ErrorCheckTypeList.SaveFilePath
                ' 保存ファイルパス判定

                If SharedCheck.IsDirectoryPathWithFile(wText) = False Then
                    SetErrorItem(MyForm.MyErrMessage.ErrMsgDirExists)
                    Return False
                End If
            Case ErrorCheckTypeList.DirectoryPath
                ' ディレクトリパス判定

                If SharedCheck.IsDirectoryPath(wText) = False Then
                    SetErrorItem(MyForm.MyErrMessage.ErrMsgDirExists)
                    Return False
                End If
        End Select

        ' 範囲チェック実施
        If RangeErrorCheck(wText) = False Then
            ' 条件を基に文言を作る
            Dim minText As String = ""
            ' The range words follow RangeCheckType, so the message always describes the
            ' comparison that RangeErrorCheck actually used.
            Dim maxText As String = ""
            Select Case _rangeCheckType
                Case RangeCheckTypeList.OverToUnder
                    minText = "以上"
                    maxText = "以下"
                Case RangeCheckTypeList.OverToDown
                    minText = "以上"
                    maxText = "未満"
                Case RangeCheckTypeList.UpToUnder
                    minText = "より上"
                    maxText = "以下"
                Case RangeCheckTypeList.UpToDown
                    minText = "より上"
                    maxText = "未満"
            End Select

            Dim msg As String = ""
            ' Both bounds use the two-sided template with four placeholders. A single bound uses
            ' the one-sided template with that bound and its word; when neither bound is set
            ' RangeErrorCheck never fails, so msg is never left empty here.
            If _rangeMinValue.Length <> 0 AndAlso _rangeMaxValue.Length <> 0 Then
                msg = MyForm.MyErrMessage.ErrMsgRangeW
                msg = msg.Replace("$param1$", _rangeMinValue)
                msg = msg.Replace("$param2$", minText)
                msg = msg.Replace("$param3$", _rangeMaxValue)
                msg = msg.Replace("$param4$", maxText)
            ElseIf _rangeMinValue.Length <> 0 AndAlso _rangeMaxValue.Length = 0 Then
                msg = MyForm.MyErrMessage.ErrMsgRangeS
                msg = msg.Replace("$param1$", _rangeMinValue)
                msg = msg.Replace("$param2$", minText)
            ElseIf _rangeMinValue.Length = 0 AndAlso _rangeMaxValue.Length <> 0 Then
                msg = MyForm.MyErrMessage.ErrMsgRangeS
                msg = msg.Replace("$param1$", _rangeMaxValue)
                msg = msg.Replace("$param2$", maxText)
            End If

            SetErrorItem(msg)
            Return False
        End If

        ' 長さチェック
        If Me.MinLength > 0 Then
            ' The length check runs only when MinLength is positive, and only after the type and
            ' range checks have passed.
            Dim msg1 As String = ""
            Dim msg2 As String = ""
            ' Separators added by the auto format are not counted against the edit length.
            Dim wLenText As String = wText
            Select Case Me.IsAutoFormat
                Case AutoFormatList.ZipCode
                    wLenText = SharedFormat.ZipUnF(wText)
                Case AutoFormatList.DateYYYYMMDD, AutoFormatList.DateYYYYMM, AutoFormatList.DateYYMMDD, AutoFormatList.DateMMDD
                    wLenText = wText.Replace("/", "")
            End Select
            ' Separator characters are removed before counting, so a ten-character yyyy/MM/dd text
            ' with two slashes counts as 8, matching the 8 that GetEditMaxLength returns for that
            ' format.
            Dim wLen As Integer = wLenText.Length
            ' 入力最大長の取得
            Dim maxLen As Integer = GetEditMaxLength()

            ' サイズ計測を行う
            If Me.IsMaxLengthSJis = True Then
                wLen = SharedString.GetByteCount(wLenText)
                msg2 = " Byte"
            End If

            ' 条件外ならば
            If Not (MinLength <= wLen And wLen <= maxLen) Then
                ' Equal limits use the one-value template. For example, MinLength 8 with the
                ' DateYYYYMMDD format gives a maxLen of 8, so the message names a single length;
                ' under IsMaxLengthSJis the word Byte is appended.
                If Me.MinLength = maxLen Then
                    msg1 = MyForm.MyErrMessage.ErrMsgLengthRangeS
                    msg1 = msg1.Replace("$param1$", Me.MinLength.ToString & msg2)
                Else
                    msg1 = MyForm.MyErrMessage.ErrMsgLengthRangeW
                    msg1 = msg1.Replace("$param1$", Me.MinLength.ToString & msg2)
                    msg1 = msg1.Replace("$param2$", maxLen.ToString & msg2)
                End If

                SetErrorItem(msg1)
                Return False
            End If
        End If

        ' コントロール範囲チェック
        If Me.ControlRangeCheckTarget IsNot Nothing AndAlso Me.ControlRangeCheckTarget.Text.Length > 0 AndAlso wText.Length > 0 Then
            ' [ ControlRangeCheckTarget ] ＜＝ [ Me ]を範囲チェック
            Dim rcOk As Boolean = False

            ' Runs only when both texts are non-empty, so an empty partner control never blocks
            ' this one.
            If Me.ErrorCheckType = ErrorCheckTypeList.Numeric Then
                Dim src As Decimal = Nothing
                Dim dst As Decimal = Nothing
                ' Text that fails to parse on either side leaves rcOk False, so non-numeric text
                ' is not reported by this check; the type check has already dealt with this
                ' control's own text.
                If Decimal.TryParse(Me.ControlRangeCheckTarget.Text, src) AndAlso Decimal.TryParse(wText, dst) AndAlso src > dst Then
                    rcOk = True
                End If
            Else
                ' Outside Numeric the texts are compared as strings. A target of "9" against this
                ' control's "10" counts as greater, so only the Numeric type gives a numeric
                ' order.
                If Me.ControlRangeCheckTarget.Text > wText Then
                    rcOk = True
                End If
            End If

            ' The message names both controls by their ControlSetting.ViewItemName, the partner
            ' first.
            If rcOk Then
                Dim msg As String = ""
                msg = MyForm.MyErrMessage.ErrMsgControlRange
                msg = msg.Replace("$param1$", Me.ControlRangeCheckTarget.ControlSetting.ViewItemName)
                msg = msg.Replace("$param2$", Me.ControlSetting.ViewItemName)

                SetErrorItem(msg)
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' 範囲エラーチェックを実行します。
    ''' </summary>
    ''' <param name="src">チェックする内容</param>
    ''' <returns>範囲内の場合にTrueを返します。</returns>
    ''' <remarks>範囲チェックが設定されていない場合も対象範囲内としTrueを返します。</remarks>
    Private Function RangeErrorCheck(ByVal src As String) As Boolean
        ' 未設定の場合は範囲内とする
        If _rangeMinValue.Length = 0 AndAlso _rangeMaxValue.Length = 0 Then Return True

        ' [ ErrorCheckType ]がNumericでさえあれば数値での大小比較を行います。
        If Me._errorCheckType = ErrorCheckTypeList.Numeric Then
            ' Numeric bounds and text are read with Decimal.Parse. MyErrorCheck reaches here only
            ' after the Numeric type check has passed, so the text parses; a bound that does not
            ' parse throws. A bound left empty stays 0 and is never compared.
            Dim wMin As Decimal = 0
            Dim wMax As Decimal = 0
            If _rangeMinValue.Length <> 0 Then wMin = Decimal.Parse(_rangeMinValue)
            If _rangeMaxValue.Length <> 0 Then wMax = Decimal.Parse(_rangeMaxValue)
            Dim wSrc As Decimal = Decimal.Parse(src)

            ' 上下限ありならば
            If _rangeMinValue.Length <> 0 And _rangeMaxValue.Length <> 0 Then
                ' 上下限条件の書式に応じて判定を分岐させる
                Select Case _rangeCheckType
                    ' Example with RangeMinValue 5 and RangeMaxValue 10: OverToUnder accepts 5
                    ' through 10, OverToDown rejects 10, UpToUnder rejects 5, and UpToDown accepts
                    ' only values strictly between them.
                    Case RangeCheckTypeList.OverToUnder
                        ' 以上(xx<=yy)かつ、以下
                        If wMin <= wSrc And wSrc <= wMax Then Return True
                        Return False
                    Case RangeCheckTypeList.OverToDown
                        ' 以上かつ未満
                        If wMin <= wSrc And wSrc < wMax Then Return True
                        Return False
                    Case RangeCheckTypeList.UpToUnder
                        ' より上かつ以下
                        If wMin < wSrc And wSrc <= wMax Then Return True
                        Return False
                    Case RangeCheckTypeList.UpToDown
                        ' より上かつ未満
                        If wMin < wSrc And wSrc < wMax Then Return True
                        Return False
                End Select
            End If

            ' 下限ありならば
            If _rangeMinValue.Length <> 0 AndAlso _rangeMaxValue.Length = 0 Then
                ' 上下限条件の書式に応じて判定を分岐
                Select Case _rangeCheckType
                    ' With only a lower bound, the Over types accept values equal to it and the Up
                    ' types do not; the upper-bound word in the type is ignored.
                    Case RangeCheckTypeList.OverToUnder, RangeCheckTypeList.OverToDown
                        ' 以上
                        If wMin <= wSrc Then Return True
                        Return False
                    Case RangeCheckTypeList.UpToUnder, RangeCheckTypeList.UpToDown
                        ' より上
                        If wMin < wSrc Then Return True
                        Return False
                End Select
            End If

            ' 上限ありならば
            If _rangeMinValue.Length = 0 AndAlso _rangeMaxValue.Length <> 0 Then
                ' 上下限条件の書式に応じて判定を分岐
                Select Case _rangeCheckType
                    ' With only an upper bound, the Under types accept values equal to it and the
                    ' Down types do not; the lower-bound word in the type is ignored.
                    Case RangeCheckTypeList.OverToUnder, RangeCheckTypeList.UpToUnder
                        ' 以下
                        If wSrc <= wMax Then Return True
                        Return False
                    Case RangeCheckTypeList.OverToDown, RangeCheckTypeList.UpToDown
                        ' 未満
                        If wSrc < wMax Then Return True
                        Return False
                End Select
            End If

            Return True
        End If

        ' Non-Numeric types compare the raw strings. With bounds "5" and "10", the text "7" is
        ' greater than "10" as a string, so it falls outside the range; numeric order needs the
        ' Numeric type.
        Dim wMinString As String = _rangeMinValue
        Dim wMaxString As String = _rangeMaxValue
        Dim wSrcString As String = src

        ' 上下限ありならば
        If _rangeMinValue.Length <> 0 And _rangeMaxValue.Length <> 0 Then
            ' 上下限条件の書式に応じて判定を分岐させる
            Select Case _rangeCheckType
                Case RangeCheckTypeList.OverToUnder
                    ' 以上(xx<=yy)かつ、以下
                    If wMinString <= wSrcString And wSrcString <= wMaxString Then Return True
                    Return False
                Case RangeCheckTypeList.OverToDown
                    ' 以上かつ未満
                    If wMinString <= wSrcString And wSrcString < wMaxString Then Return True
                    Return False
                Case RangeCheckTypeList.UpToUnder
                    ' より上かつ以下
                    If wMinString < wSrcString And wSrcString <= wMaxString Then Return True
                    Return False
                Case RangeCheckTypeList.UpToDown
                    ' より上かつ未満
                    If wMinString < wSrcString And wSrcString < wMaxString Then Return True
                    Return False
            End Select
        End If

        ' 下限ありならば
        If _rangeMinValue.Length <> 0 AndAlso _rangeMaxValue.Length = 0 Then
            ' 上下限条件の書式に応じて判定を分岐
            Select Case _rangeCheckType
                Case RangeCheckTypeList.OverToUnder, RangeCheckTypeList.OverToDown
                    ' 以上
                    If wMinString <= wSrcString Then Return True
                    Return False
                Case RangeCheckTypeList.UpToUnder, RangeCheckTypeList.UpToDown
                    ' より上
                    If wMinString < wSrcString Then Return True
                    Return False
            End Select
        End If

        ' 上限ありならば
        If _rangeMinValue.Length = 0 AndAlso _rangeMaxValue.Length <> 0 Then
            ' 上下限条件の書式に応じて判定を分岐
            Select Case _rangeCheckType
                Case RangeCheckTypeList.OverToUnder, RangeCheckTypeList.UpToUnder
                    ' 以下
                    If wSrcString <= wMaxString Then Return True
                    Return False
                Case RangeCheckTypeList.OverToDown, RangeCheckTypeList.UpToDown
                    ' 未満
                    If wSrcString < wMaxString Then Return True
                    Return False
            End Select
        End If

        Return True
    End Function

    ''' <summary>
    ''' FindForm is cast with CType, so every caller fails if the control is on no form or on a form
    ''' that is not a FormExBase.
    ''' </summary>
    Private Function MyForm() As FormExBase
        Return CType(Me.FindForm, FormExBase)
    End Function

    ''' <summary>
    ''' Messages accumulate: each call adds to ErrorInfo, then refreshes the provider with the text
    ''' InputErrorInfo builds from vbCrLf, so a handler's earlier messages stay visible.
    ''' </summary>
    Private Sub SetErrorItem(ByVal errMsg As String)
        Me._errorInfo.AddError(errMsg)
        Me.MyForm.MyErrProvider.SetError(Me, Me._errorInfo(vbCrLf), Me._errorProviderSetting)
    End Sub

    ''' <summary>
    ''' Enterキークリック時の待ち合わせ動作を開始します。
    ''' </summary>
    Private Sub EnterKeyWaitActionStart()
        ' Any value other than WaitCursor does nothing. The cursor change is made on the top-level
        ' control, and OnKeyPress always pairs it with EnterKeyWaitActionEnd in a Finally.
        Select Case _enterKeyWaitAction
            Case EnterKeyWaitActions.None
                Exit Select
            Case EnterKeyWaitActions.WaitCursor
                Me.TopLevelControl.Cursor = Cursors.WaitCursor
        End Select
    End Sub

    ''' <summary>
    ''' Enterキークリック時の待ち合わせ動作を終了します。
    ''' </summary>
    Private Sub EnterKeyWaitActionEnd()
        ' Sets the cursor back to Default rather than to whatever cursor was in use before the
        ' Enter key.
        Select Case _enterKeyWaitAction
            Case EnterKeyWaitActions.None
                Exit Select
            Case EnterKeyWaitActions.WaitCursor
                Me.TopLevelControl.Cursor = Cursors.Default
        End Select
    End Sub

    ''' <summary>
    ''' コントロールエラーチェックを行うか(Enter,Tabキー時の制御)の判定を行い、実施する場合は実体のチェック処理を行います。
    ''' </summary>
    ''' <returns>エラーがない場合にTrueを返します。</returns>
    Private Function ErrorCheckByControl() As Boolean
        ' Comparing an enum with Nothing tests its zero value; in that case, and with
        ' UserCallOnly, Enter, Tab and Validating never check automatically, and only an explicit
        ' ErrorCheck call does.
        If ErrorSetting.RunErrorCheck = Nothing OrElse
           ErrorSetting.RunErrorCheck = ControlErrorCheckMode.UserCallOnly Then
            ' ErrorSettingのRunErrorChecakプロパティがNothingまたは、ユーザーに制御させる
            ' 場合は自動でエラーチェックを行わない(以下の処理をスキーップする)
            Return True
        End If

        ' エラーチェックを実施
        If ErrorCheck() = False Then
            ' テキスト反転
            Me.SelectAll()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' かんたん検索の結果を返します。
    ''' </summary>
    ''' <returns>検索結果の一覧を返します。</returns>
    Private Function SemiAutoSearchExcute(paramEntity As Object) As System.Collections.IList
        ' The easy-search window calls this delegate to fetch candidate rows, and whatever a
        ' SemiAutoSearch handler puts in Result is returned to the window unchanged.
        Dim ac = New SemiAutoSearchEventArgs(paramEntity)
        RaiseEvent SemiAutoSearch(Me, ac)
        Return ac.Result
    End Function

    ''' <summary>
    ''' IsAutoFormatの設定状態に応じてGet_Textの処理を行います。
    ''' </summary>
    Private Function AutoFormatGetText() As String
        ' The getter works out the returned value on each read and does not change MyBase.Text;
        ' only the setter and the focus handlers do that.
        If Me.IsAutoFormat = AutoFormatList.None Then
            Return MyBase.Text
        End If

        ' 書式の種別に応じた制御を行う
        Select Case Me.IsAutoFormat
            Case AutoFormatList.PadZero
                ' 左ゼロ埋め
                If SharedCheck.IsNumber(MyBase.Text) = False Then Return MyBase.Text
                ' Non-numeric text is returned as it is. Otherwise the text is padded to
                ' MaxLength, so "42" with MaxLength 5 reads as "00042"; text already longer is not
                ' shortened.
                Return MyBase.Text.PadLeft(MyBase.MaxLength, CChar("0"))
            ' Commas from the display format are removed, so "1,234.50" reads as "1234.50".
            Case AutoFormatList.Numeric
                Return MyBase.Text.Replace(",", "")
            Case AutoFormatList.ZipCode
                ' 郵便番号書式変換後にGetText処理
                Return SharedFormat.ZipF(MyBase.Text)
            Case AutoFormatList.DateYYYYMMDD
                Dim retStr As String = MyBase.Text
                ' A 2-character entry is taken as the day and gets the first 6 characters of
                ' today's yyyyMMdd, the year and month; a 4-character entry is taken as month and
                ' day and gets the current year. The result is then passed to
                ' SharedFormat.DateYmdF.
                If retStr.Length = 2 OrElse retStr.Length = 4 Then
                    If Me.IsShortCutInput Then
                        ' ショートカット入力が可能な場合は現在の日付で頭を補完する
                        retStr = DateAndTime.Now.ToString("yyyyMMdd").Substring(0, 8 - retStr.Length) & retStr
                    End If
                End If
                Return SharedFormat.DateYmdF(retStr)
            ' A 2-character entry is taken as the month and prefixed with the current four-digit
            ' year.
            Case AutoFormatList.DateYYYYMM
                Dim retStr As String = MyBase.Text
                If retStr.Length = 2 AndAlso Me.IsShortCutInput Then
                    ' ショートカット入力が可能な場合は現在の西暦を補完する
                    retStr = DateAndTime.Now.ToString("yyyy") & retStr
                End If
                Return SharedFormat.DateYmF(retStr)
            ' Same shortcut as DateYYYYMMDD on the 6-character yyMMdd form; the result is laid out
            ' with the "@@/@@/@@" pattern by SharedFormat.OriginalF.
            Case AutoFormatList.DateYYMMDD
                Dim retStr As String = MyBase.Text
                If retStr.Length = 2 OrElse retStr.Length = 4 Then
                    If Me.IsShortCutInput Then
                        ' ショートカット入力が可能な場合は現在の日付で頭を補完する
                        retStr = DateAndTime.Now.ToString("yyMMdd").Substring(0, 6 - retStr.Length) & retStr
                    End If
                End If
                Return SharedFormat.OriginalF(retStr, "@@/@@/@@")
            ' A 2-character entry is taken as the day and prefixed with the current month.
            Case AutoFormatList.DateMMDD
                Dim retStr As String = MyBase.Text
                If retStr.Length = 2 AndAlso Me.IsShortCutInput Then
                    retStr = DateAndTime.Now.ToString("MM") & retStr
                End If
                Return SharedFormat.OriginalF(retStr, "@@/@@")
            ' The raw text goes to UserFormatGetText handlers, and whatever they leave in
            ' TextValue is returned; with no handler that is the value the event arguments started
            ' with.
            Case AutoFormatList.UserFormat
                ' ユーザー定義
                Dim gt = New UserFormatGetTextEventArgs(MyBase.Text)
                RaiseEvent UserFormatGetText(Me, gt)
                Return gt.TextValue
            Case Else
                Return MyBase.Text
        End Select
    End Function

    ''' <summary>
    ''' IsAutoFormatの設定状態に応じてSet_Textの処理を行います。
    ''' </summary>
    Private Function AutoFormatSetText(ByVal value As String) As String
        ' Nothing is turned into an empty string so the format helpers below never receive a null
        ' value.
        If value Is Nothing Then value = ""
        If Me.IsAutoFormat = AutoFormatList.None Then
            Return value
        End If

        ' 書式の種別に応じた制御を行う
        Select Case Me.IsAutoFormat
            Case AutoFormatList.PadZero
                ' 左ゼロ埋め
                If SharedCheck.IsNumber(value) = False Then Return value
                Return value.PadLeft(MyBase.MaxLength, CChar("0"))
            Case AutoFormatList.Numeric
                ' 整数書式。３桁区切り数値に変換。小数部がある場合は小数部も表示する
                ' （注）入力値を数値とし小数部があればその桁数を取得し３桁区切り形式許可とする形式を作成し
                '   ToString関数で文字列変換する処理としている。
                ' 最大桁は[ MaxNumericSeisu => MaxLength ]、小数桁は[ MaxNumericSyousu ]を使用
                Dim maxSeisu As Integer = Me.MaxLength
                ' Comparing an Integer with Nothing tests for 0, so a zero MaxNumericSeisu lets
                ' MaxLength serve as the integer-digit limit.
                If Me.MaxNumericSeisu <> Nothing Then maxSeisu = Me.MaxNumericSeisu
                If SharedCheck.IsNumeric(value, True, maxSeisu, Me.MaxNumericSyosu) = False Then Return value
                ' Minus is always allowed at this point, whatever IsNumericMinus says.
                ' MaxNumericSyosu 2 gives "#,##0.00", so "1234.5" is stored as "1,234.50"; a value
                ' that fails IsNumeric is stored as given.
                Dim strFormat As String = "#,##0"
                If Me.MaxNumericSyosu > 0 Then
                    strFormat &= "." & "".PadLeft(Me.MaxNumericSyosu, "0"c)
                End If
                Return Convert.ToDecimal(value).ToString(strFormat)
            Case AutoFormatList.ZipCode
                ' フォーカス取得時と喪失時で動作を分ける
                If Me.FindForm IsNot Nothing AndAlso Me.FindForm.ActiveControl IsNot Nothing Then
                    ' The focused control is identified by Name, so a value set while this control
                    ' has focus is stored in edit form, and one set at any other time, or with no
                    ' form or active control, is stored in display form.
                    If Me.FindForm.ActiveControl.Name = Me.Name Then
                        ' フォーカスを取得している場合は[ - ]を除去する
                        Return SharedFormat.ZipUnF(value)
                    Else
                        ' フォーカスがない場合は[ 〒ddd-dddd ]書式で返す
                        Return SharedFormat.ZipF(value)
                    End If
                Else
                    ' とりあえずのルート通過用
                    Return SharedFormat.ZipF(value)
                End If
            Case AutoFormatList.DateYYYYMMDD
                ' フォーカス取得時と喪失時で動作を分ける
                If Me.FindForm IsNot Nothing AndAlso Me.FindForm.ActiveControl IsNot Nothing Then
                    If Me.FindForm.ActiveControl.Name = Me.Name Then
                        ' フォーカスを取得している場合は[ / ]を除去する
                        Return SharedFormat.DateYmdUnF(value)
                    Else
                        ' フォーカスがない場合は[ yyyy/MM/dd ]書式で返す
                        Return SharedFormat.DateYmdF(value)
                    End If
                Else
                    ' とりあえずのルート通過用
                    Return SharedFormat.DateYmdF(value)
                End If
            Case AutoFormatList.DateYYYYMM
                ' フォーカス取得時と喪失時で動作を分ける
                If Me.FindForm IsNot Nothing AndAlso Me.FindForm.ActiveControl IsNot Nothing Then
                    If Me.FindForm.ActiveControl.Name = Me.Name Then
                        ' フォーカスを取得している場合は[ / ]を除去する
                        Return SharedFormat.DateYmUnF(value)
                    Else
                        ' フォーカスを失ったら
                        Return SharedFormat.DateYmF(value)
                    End If
                Else
                    ' とりあえずのルート通過用
                    Return SharedFormat.DateYmF(value)
                End If
            Case AutoFormatList.DateYYMMDD
                ' フォーカス取得時と喪失時で動作を分ける
                If Me.FindForm IsNot Nothing AndAlso Me.FindForm.ActiveControl IsNot Nothing Then
                    If Me.FindForm.ActiveControl.Name = Me.Name Then
                        ' フォーカスを取得している場合は[ / ]を除去する
                        Return value.Replace("/", "")
                    Else
                        ' フォーカスを失ったら
                        Return SharedFormat.OriginalF(value, "@@/@@/@@")
                    End If
                Else
                    ' とりあえずのルート通過用
                    Return SharedFormat.OriginalF(value, "@@/@@/@@")
                End If
            Case AutoFormatList.DateMMDD
                ' フォーカス取得時と喪失時で動作を分ける
                If Me.FindForm IsNot Nothing AndAlso Me.FindForm.ActiveControl IsNot Nothing Then
                    If Me.FindForm.ActiveControl.Name = Me.Name Then
                        ' フォーカスを取得している場合は[ / ]を除去する
                        Return value.Replace("/", "")
                    Else
                        ' フォーカスを失ったら
                        Return SharedFormat.OriginalF(value, "@@/@@")
                    End If
                Else
                    ' とりあえずのルート通過用
                    Return SharedFormat.OriginalF(value, "@@/@@")
                End If
            ' The value first goes to UserFormatEnter or UserFormatLeave, chosen by focus, and
            ' that result then goes to UserFormatSetText together with the focus flag; the
            ' TextValue from that second event is what is stored.
            Case AutoFormatList.UserFormat
                Dim myStr As String = ""
                Dim focus As Boolean = False

                If Me.FindForm IsNot Nothing AndAlso Me.FindForm.ActiveControl IsNot Nothing Then
                    If Me.FindForm.ActiveControl.Name = Me.Name Then
                        ' フォーカスを取得している場合
                        Dim e = New UserFormatEnterEventArgs(value)
                        RaiseEvent UserFormatEnter(Me, e)
                        myStr = e.TextValue
                        focus = True
                    Else
                        ' フォーカスがない場合
                        Dim e = New UserFormatLeaveEventArgs(value)
                        RaiseEvent UserFormatLeave(Me, e)
                        myStr = e.TextValue
                        focus = False
                    End If
                Else
                    ' 通過用
                    Dim e = New UserFormatLeaveEventArgs(value)
                    RaiseEvent UserFormatLeave(Me, e)
                    myStr = e.TextValue
                    focus = False
                End If

                ' イベント処理
                Dim st = New UserFormatSetTextEventArgs(myStr, focus)
                RaiseEvent UserFormatSetText(Me, st)

                Return st.TextValue
            Case Else
                Return value
        End Select
    End Function

    ''' <summary>
    ''' AutoFormatの設定に応じてフォーカス取得時に表示内容を変更します。
    ''' </summary>
    Private Sub AutoFormatEnter()
        ' 現在の内容を取得する
        Dim str As String = GetAutoFormatEnterValue()

        '新しい文字を設定する
        If MyBase.Text <> str Then
            ' The text is assigned only when it differs, which avoids an extra TextChanged pass on
            ' entry when no formatting is present.
            MyBase.Text = str
        End If

        ' Narrows MyBase.MaxLength to the edit length, for example 8 for yyyy/MM/dd, so typing
        ' stops at the digit count. The shadowing MaxLength is not used for this, so
        ' _baseMaxLength is kept.
        Dim wMaxLen As Integer = GetEditMaxLength()
        If wMaxLen <> Me.MaxLength Then
            MyBase.MaxLength = wMaxLen
        End If
    End Sub

    ''' <summary>
    ''' AutoFormatの設定に応じてフォーカス喪失時に表示内容を変更します。
    ''' </summary>
    Private Sub AutoFormatLeave()
        ' 書式設定がない場合は抜ける
        If Me.IsAutoFormat = AutoFormatList.None Then Exit Sub

        ' 書式の種別に応じた制御を行う
        Select Case Me.IsAutoFormat
            ' PadZero does not change MaxLength; the text is padded to the current MaxLength.
            Case AutoFormatList.PadZero
                ' 左ゼロ埋め
                If SharedCheck.IsNumber(MyBase.Text) = False Then Exit Sub
                MyBase.Text = MyBase.Text.PadLeft(MyBase.MaxLength, CChar("0"))
            ' MaxLength is raised before the text is replaced because OnTextChanged truncates text
            ' longer than MaxLength in bytes; a narrower limit would cut off the added commas and
            ' decimals. Since MaxLength is now 1000, a zero MaxNumericSeisu allows 1000 integer
            ' digits in the check below.
            Case AutoFormatList.Numeric
                ' マスクは1000桁まで確保しておく
                MyBase.MaxLength = 1000

                ' 整数書式。３桁区切り数値に変換。小数部がある場合は小数部も表示する
                ' （注）入力値を数値とし小数部があればその桁数を取得し３桁区切り形式許可とする形式を作成し
                '   ToString関数で文字列変換する処理としている。
                ' 最大桁は[ MaxNumericSeisu => MaxLength ]、小数桁は[ MaxNumericSyousu ]を使用
                ' 一応数値チェックを行う
                Dim maxSeisu As Integer = Me.MaxLength
                ' When the value fails IsNumeric the method exits with MaxLength still at 1000 and
                ' the text unformatted, so MyErrorCheck then reports the error on the raw input.
                If Me.MaxNumericSeisu <> Nothing Then maxSeisu = Me.MaxNumericSeisu
                If SharedCheck.IsNumeric(MyBase.Text, True, maxSeisu, Me.MaxNumericSyosu) = False Then Exit Sub

                Dim strFormat As String = "#,##0"
                If Me.MaxNumericSyosu > 0 Then
                    strFormat &= "." & "".PadLeft(Me.MaxNumericSyosu, "0"c)
                End If
                Dim dval As Decimal = Convert.ToDecimal(MyBase.Text)
                MyBase.Text = dval.ToString(strFormat)
            ' As in every case below, MaxLength is widened to the display width first so the
            ' TextChanged truncation cannot cut the separators that the formatting adds.
            Case AutoFormatList.ZipCode
                ' 郵便番号書式 (フォーカスがない場合は[ 〒ddd-dddd ]書式にする)
                MyBase.MaxLength = 8
                MyBase.Text = SharedFormat.ZipF(MyBase.Text)
            ' Uses the same two- and four-character shortcuts as the Text getter and stores the
            ' completed date, so the shortcut becomes the real text once focus leaves.
            Case AutoFormatList.DateYYYYMMDD
                ' 日付書式 (フォーカスがない場合は[ yyyy/MM/dd ]書式にする)
                MyBase.MaxLength = 10

                Dim str As String = MyBase.Text
                If str.Length = 2 OrElse str.Length = 4 Then
                    If Me.IsShortCutInput Then
                        ' ショートカット入力が可能な場合は現在の日付で頭を補完する
                        str = DateAndTime.Now.ToString("yyyyMMdd").Substring(0, 8 - str.Length) & str
                    End If
                End If
                MyBase.Text = SharedFormat.DateYmdF(str)
            Case AutoFormatList.DateYYYYMM
                ' 日付書式(yyyy/MM)
                MyBase.MaxLength = 7

                Dim str As String = MyBase.Text
                If str.Length = 2 AndAlso Me.IsShortCutInput Then
                    ' ショートカット入力が可能な場合は現在の西暦を補完する
                    str = DateAndTime.Now.ToString("yyyy") & str
                End If
                MyBase.Text = SharedFormat.DateYmF(str)
            Case AutoFormatList.DateYYMMDD
                ' 日付書式(yy/MM/dd)
                MyBase.MaxLength = 8

                Dim str As String = MyBase.Text
                If str.Length = 2 OrElse str.Length = 4 Then
                    If Me.IsShortCutInput Then
                        ' ショートカット入力が可能な場合は現在の日付で頭を補完する
                        str = DateAndTime.Now.ToString("yyMMdd").Substring(0, 6 - str.Length) & str
                    End If
                End If
                MyBase.Text = SharedFormat.OriginalF(str, "@@/@@/@@")
            Case AutoFormatList.DateMMDD
                ' 日付書式(MM/dd)
                MyBase.MaxLength = 5

                Dim str As String = MyBase.Text
                If str.Length = 2 AndAlso Me.IsShortCutInput Then
                    str = DateAndTime.Now.ToString("MM") & str
                End If
                MyBase.Text = SharedFormat.OriginalF(str, "@@/@@")
            ' Widened to 32767 because the width of the user format cannot be known here;
            ' UserFormatLeave handlers then supply the display text.
            Case AutoFormatList.UserFormat
                ' ユーザー定義
                MyBase.MaxLength = 32767

                Dim lv = New UserFormatLeaveEventArgs(MyBase.Text)
                RaiseEvent UserFormatLeave(Me, lv)
                MyBase.Text = lv.TextValue
        End Select
    End Sub

    ''' <summary>
    ''' AutoFormat種別がEnter時のTextプロパティの内容を取得します。
    ''' </summary>
    ''' <returns>AutoFormat種別を参照し生成した文字列を返します。</returns>
    Private Function GetAutoFormatEnterValue() As String
        ' 書式設定がない場合は抜ける
        If Me.IsAutoFormat = AutoFormatList.None Then Return MyBase.Text

        ' 書式の種別に応じた制御を行う
        Select Case Me.IsAutoFormat
            ' Produces the edit form that OnEnter puts back into MyBase.Text, reversing what
            ' AutoFormatLeave applied.
            Case AutoFormatList.PadZero
                ' 左ゼロ埋め
                If SharedCheck.IsNumber(MyBase.Text) = False Then Return MyBase.Text
                If MyBase.Text.Length <= 1 Then Return MyBase.Text
                ' Leading zeros are removed but the last character is always kept: "000123"
                ' becomes "123" and "0000" becomes "0".
                Return MyBase.Text.Substring(0, MyBase.Text.Length - 1).TrimStart("0"c) & MyBase.Text.Substring(MyBase.Text.Length - 1)
            Case AutoFormatList.Numeric
                ' 整数書式。３桁区切り数値に変換。小数部がある場合は小数部も表示する
                ' 最大桁は[ MaxNumericSeisu => MaxLength ]、小数桁は[ MaxNumericSyousu ]を使用
                Return MyBase.Text.Replace(",", "")
            Case AutoFormatList.ZipCode
                ' 郵便番号書式 (フォーカスがない場合は[ ddd-dddd ]書式にする)
                Return SharedFormat.ZipUnF(MyBase.Text)
            Case AutoFormatList.DateYYYYMMDD
                ' 日付書式 (フォーカスがない場合は[ yyyy/MM/dd ]書式にする)
                Return SharedFormat.DateYmdUnF(MyBase.Text)
            Case AutoFormatList.DateYYYYMM
                ' 日付書式(yyyy/MM)
                Return SharedFormat.DateYmUnF(MyBase.Text)
            ' These two formats are stripped by removing every '/', with no SharedFormat helper.
            Case AutoFormatList.DateYYMMDD, AutoFormatList.DateMMDD
                Return MyBase.Text.Replace("/", "")
            Case AutoFormatList.UserFormat
                ' ユーザー定義
                Dim ge = New UserFormatEnterEventArgs(MyBase.Text)
                RaiseEvent UserFormatEnter(Me, ge)
                Return ge.TextValue
        End Select

        Return MyBase.Text
    End Function

    ''' <summary>
    ''' 実際の入力最大長を取得します。
    ''' </summary>
    Private Function GetEditMaxLength() As Integer
        ' Returns the longest edit form for each format. AutoFormatEnter uses it as the live limit
        ' while focused, and MyErrorCheck uses it as the upper bound of the MinLength check.
        Select Case Me.IsAutoFormat
            Case AutoFormatList.PadZero
                ' 左ゼロ埋め
                Return Me.MaxLength
            ' Example: MaxNumericSeisu 5, MaxNumericSyosu 2 and IsNumericMinus set give 5 + 2 + 1
            ' for the point + 1 for the sign = 9. Commas are not counted because they are removed
            ' while the control has focus.
            Case AutoFormatList.Numeric
                Dim mx As Integer = Me.MaxNumericSeisu
                ' With MaxNumericSeisu at 0 the limit is taken as in UserFormat.
                If mx = 0 Then Return If(_baseMaxLength = 0, Me.MaxLength, _baseMaxLength)
                ' ToString関数で書式設定した時に一番長くなる文字列を作成する
                mx += Me.MaxNumericSyosu                   ' 小数桁
                If Me.MaxNumericSyosu >= 1 Then mx += 1    ' [ . ]の追加
                If Me.IsNumericMinus Then mx += 1          ' マイナス記号の追加
                Return mx
            ' These are digit counts with the separators removed: 7 for a postal code, 8, 6, 6 and
            ' 4 for the date formats.
            Case AutoFormatList.ZipCode
                ' 郵便番号書式 [ 〒ddd-dddd ]
                Return 7
            Case AutoFormatList.DateYYYYMMDD
                ' 日付書式 [ yyyy/MM/dd ]
                Return 8
            Case AutoFormatList.DateYYYYMM
                ' 日付書式(yyyy/MM)
                Return 6
            Case AutoFormatList.DateYYMMDD
                ' 日付書式(yy/MM/dd)
                Return 6
            Case AutoFormatList.DateMMDD
                ' 日付書式(MM/dd)
                Return 4
            ' Uses the last MaxLength set through the property, falling back to the live MaxLength
            ' when none was set, because the live value may still be the 32767 set by
            ' AutoFormatLeave.
            Case AutoFormatList.UserFormat
                Dim mx As Integer = _baseMaxLength
                If mx = 0 Then mx = Me.MaxLength
                ' ユーザー定義
                Return mx
            Case Else
                Return Me.MaxLength
        End Select
    End Function
#End Region

#Region "内部列挙宣言"

    ''' <summary>
    ''' Enterキークリック時の待ち合わせ動作種別
    ''' </summary>
    Public Enum EnterKeyWaitActions
        ''' <summary>
        ''' 未設定
        ''' </summary>
        None
        ''' <summary>
        ''' マウスカーソルを変更する
        ''' </summary>
        WaitCursor
    End Enum

#End Region

End Class
End Namespace

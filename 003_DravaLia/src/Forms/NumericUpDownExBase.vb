' A NumericUpDown that adds form-level error checking, Enter/Tab navigation, reset to a preset
' value, tracking of user changes and events that tell linked controls when Enabled or Visible is
' set. Enter, or Tab when IsControlTabKey is on, runs ErrorCheckByControl, raises KeyPressEnter
' and then moves focus. A one-shot flag stops the OnValidating caused by that focus move from
' checking a second time. ErrorCheck raises ErrorChecking, runs MyErrorCheck, raises ErrorChecked
' and then sends the collected messages to the error provider of the hosting FormExBase.
' UserModified compares Value with the snapshot taken by UserModifiedReset.
Imports System.ComponentModel
Imports DravaLia.Errors
Imports DravaLia.EnumType
Imports DravaLia.Utility
Imports DravaLia.Intfs

Namespace Forms
    ''' <summary>
    ''' (作成中)独自に拡張した管理機能を追加したNumericUpDown
    ''' </summary>
    <ToolboxBitmap(GetType(TextBox))>
    Public Class NumericUpDownExBase
        Inherits NumericUpDown
        Implements IInputControl, IInputError, IControlClear, IUserModified, ILinkControl

        ' #Region "イベント定義"
        Public Event EnabledAnyChanged(sender As Object, e As EventArgs) Implements ILinkControl.EnabledAnyChanged
        Public Event VisibleAnyChanged(sender As Object, e As EventArgs) Implements ILinkControl.VisibleAnyChanged
        ' #End Region

        ' #Region "独自メンバ"
        Private _isSelectAll As Boolean = True                 'If True フォーカス取得時にテキストを選択する
        ''' <summary>
        ''' Shared input settings; OnKeyPress reads IsMoveEnterKey from it to decide whether Enter
        ''' moves focus.
        ''' </summary>
        Private _myControlSetting As New InputControlSetting()  'コントロール共通設定クラス
        ''' <summary>
        ''' The designer fills this list in place through the read-only LinkControl property,
        ''' because that property uses Content serialization.
        ''' </summary>
        Private _linkControl As New List(Of LinkControlSetteing)

        ''' <summary>
        ''' 他のコントロールのEnabledやVisibleなどの連動情報を設定します。
        ''' </summary>
        ''' <returns></returns>
        <Browsable(True)>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        <Description("他のコントロールのEnabledやVisibleなどの連動情報を設定します。")>
        <Category("Extend - 動作")>
        Public ReadOnly Property LinkControl As List(Of LinkControlSetteing) Implements ILinkControl.LinkControl
            Get
                ' Always returns the same list instance, so callers add and remove entries
                ' directly rather than assigning a new list.
                Return _linkControl
            End Get
        End Property

        ''' <summary>
        ''' 現在のコントロールの有効/無効状態を取得/設定します。
        ''' </summary>
        ''' <returns></returns>
        Public Overloads Property Enabled As Boolean
            Get
                ' Overloads hides the base property rather than overriding it, so code that sets
                ' Enabled through a Control-typed reference bypasses this setter and raises no
                ' EnabledAnyChanged.
                Return MyBase.Enabled
            End Get
            Set(value As Boolean)
                MyBase.Enabled = value
                ' Raised on every assignment, even when the value does not change.
                OnEnabledAnyChanged(New EventArgs)
            End Set
        End Property

        ''' <summary>
        ''' 現在のコントロールの表示/非表示の状態を取得/設定します。
        ''' </summary>
        ''' <returns></returns>
        Public Overloads Property Visible As Boolean
            Get
                Return MyBase.Visible
            End Get
            Set(value As Boolean)
                ' As with Enabled, only assignments made through this type reach this setter and
                ' raise VisibleAnyChanged.
                MyBase.Visible = value
                OnVisibleAnyChanged(New EventArgs)
            End Set
        End Property

        ''' <summary>
        ''' EnabledかVisibleいずれかが変更され反映された場合に発生します。
        ''' </summary>
        ''' <param name="e"></param>
        Protected Friend Sub OnEnabledAnyChanged(e As EventArgs)
            ' Suppressed in the designer so that linked controls are not toggled while the form is
            ' being edited.
            If Not DesignMode Then
                RaiseEvent EnabledAnyChanged(Me, e)
            End If
        End Sub

        ''' <summary>
        ''' Private forwarder that lets callers holding only an ILinkControl reference raise the
        ''' event.
        ''' </summary>
        Private Sub OnEnabledAnyChanged_IF(e As EventArgs) Implements ILinkControl.OnEnabledAnyChanged
            OnEnabledAnyChanged(e)
        End Sub

        ''' <summary>
        ''' EnabledかVisibleいずれかが変更され反映された場合に発生します。
        ''' </summary>
        ''' <param name="e"></param>
        Protected Friend Sub OnVisibleAnyChanged(e As EventArgs)
            If Not DesignMode Then
                RaiseEvent VisibleAnyChanged(Me, e)
            End If
        End Sub

        ''' <summary>
        ''' Private forwarder for ILinkControl callers, mirroring OnEnabledAnyChanged_IF.
        ''' </summary>
        Private Sub OnVisibleAnyChanged_IF(e As EventArgs) Implements ILinkControl.OnVisibleAnyChanged
            OnVisibleAnyChanged(e)
        End Sub

        ''' <summary>
        ''' ErrorCheck raises these three in order. ErrorChecking can cancel the check, ErrorChecked
        ''' lets handlers add messages, and ErrorCheckResult ends every run that gets past the
        ''' auto-check filter.
        ''' </summary>
        Public Event ErrorChecking(sender As Object, e As ErrorCheckingEventArgs) Implements IInputError.ErrorChecking
        Public Event ErrorChecked(sender As Object, e As ErrorCheckedEventArgs) Implements IInputError.ErrorChecked
        Public Event ErrorCheckResult(sender As Object, e As ErrorCheckResultEventArgs) Implements IInputError.ErrorCheckResult
        Public Event KeyPressEnter(sender As Object, e As KeyPressEnterEventArgs) Implements IInputControl.KeyPressEnter
        Public Event ControlClearing(sender As Object, e As ControlClearingEventArgs) Implements IControlClear.ControlClearing
        Public Event ControlCleared(sender As Object, e As ControlClearedEventArgs) Implements IControlClear.ControlCleared

        ''' <summary>
        ''' フォーカス取得時のテキスト選択設定
        ''' </summary>
        <Browsable(True)>
        <DefaultValue(True)>
        <Description("フォーカスを取得した時にテキストを選択状態にする場合はTrueを設定してください。")>
        <Category("Extend - 動作")>
        Public Property IsSelectAll() As Boolean
            Get
                Return _isSelectAll
            End Get
            Set(ByVal value As Boolean)
                _isSelectAll = value
            End Set
        End Property

        ''' <summary>
        ''' コントロール共通設定
        ''' </summary>
        <Browsable(True)>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        <DefaultValue(False)>
        <Description("入力関連のコントロール全般での共通設定を行います。")>
        <Category("Extend - 動作")>
        Public ReadOnly Property ControlSetting() As InputControlSetting Implements IInputControl.ControlSetting
            Get
                Return _myControlSetting
            End Get
        End Property

        ''' <summary>
        ''' Read in OnPreviewKeyDown to decide whether Tab is delivered to this control's key
        ''' handling.
        ''' </summary>
        Private _isControlTabKey As Boolean = True

        ''' <summary>
        ''' The property is Private, so it can be set only through the IInputControl interface, not
        ''' from a form or the designer grid.
        ''' </summary>
        <Browsable(True)>
        <DefaultValue(True)>
        <Description("TABキーを独自に制御する場合はTrueを設定します。Trueの場合には、フォーカス移動などEnterキーと同様の振る舞いを行います。")>
        <Category("Extend - 動作")>
        Private Property IsControlTabKey As Boolean Implements IInputControl.IsControlTabKey
            Get
                Return _isControlTabKey
            End Get
            Set(value As Boolean)
                _isControlTabKey = value
            End Set
        End Property

        ''' <summary>
        ''' When False, OnValidating skips the error check altogether.
        ''' </summary>
        Private _isErrorCheckValidate As Boolean = True

        ''' <summary>
        ''' Validateでエラーチェック実行
        ''' </summary>
        <Browsable(True)>
        <DefaultValue(True)>
        <Description("Validateイベントを使用してEnterキーが押された場合にエラーチェックを同様に実行する場合はTrueを設定します。")>
        <Category("Extend - 動作")>
        Public Overridable Property IsErrorCheckValidate() As Boolean Implements IInputControl.IsErrorCheckValidate
            Get
                Return _isErrorCheckValidate
            End Get
            Set(value As Boolean)
                _isErrorCheckValidate = value
            End Set
        End Property

        ''' <summary>
        ''' Replaced with a new instance by ClearErrorItem, so a reference obtained from ErrorInfo
        ''' before a check shows stale results afterwards.
        ''' </summary>
        Private _errorInfo As New InputErrorInfo

        ''' <summary>
        ''' コントロールのエラー情報
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property ErrorInfo As InputErrorInfo Implements IInputError.ErrorInfo
            Get
                Return _errorInfo
            End Get
        End Property

        Private _errorProviderSetting As New InputErrorProviderSetting

        ''' <summary>
        ''' コントロール個別のエラープロバイダ設定
        ''' </summary>
        <Browsable(True)>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        <Description("コントロール独自でエラープロバイダの表示方法を指定する場合に設定する内容です。")>
        <Category("Extend - エラーチェック")>
        Public ReadOnly Property ErrorProviderSetting As InputErrorProviderSetting Implements IInputError.ErrorProviderSetting
            Get
                Return _errorProviderSetting
            End Get
        End Property

        Private _errorSetting As New InputErrorSetting

        ''' <summary>
        ''' エラーチェック処理の設定
        ''' </summary>
        <Browsable(True)>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        <Description("コントロールで処理するエラー処理(動作など)を指定する場合に設定する内容です。")>
        <Category("Extend - エラーチェック")>
        Public ReadOnly Property ErrorSetting As InputErrorSetting Implements IInputError.ErrorSetting
            Get
                Return _errorSetting
            End Get
        End Property

        ''' <summary>
        ''' When False, ControlClear still raises its events but leaves Value unchanged.
        ''' </summary>
        Private _isControlClear As Boolean = True

        ''' <summary>
        ''' コントロールの初期化を行うか
        ''' </summary>
        ''' <returns></returns>
        <Browsable(True)>
        <DefaultValue(True)>
        <Description("自動でクリア処理を行う場合はTrueを設定します。")>
        <Category("Extend - 初期化")>
        Public Property IsControlClear As Boolean Implements IControlClear.IsControlClear
            Get
                Return _isControlClear
            End Get
            Set(value As Boolean)
                _isControlClear = value
            End Set
        End Property

        ''' <summary>
        ''' クリア処理時にセットする番号
        ''' </summary>
        ''' <returns></returns>
        <Browsable(True)>
        <DefaultValue(0.0F)>
        <Description("自動でクリア処理が行われた場合に設定される数値です")>
        <Category("Extend - 初期化")>
        Public Property ClearValue As Decimal
            Get
                ' Backed by _clearValue, which ControlClear writes into Value.
                Return _clearValue
            End Get
            Set(value As Decimal)
                _clearValue = value
            End Set
        End Property

        ''' <summary>
        ''' ユーザが変更を行ったかの設定と取得
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property UserModified As Boolean Implements IUserModified.UserModified
            Get
                ' A disabled or hidden control never reports a change, whatever its value.
                If Not Enabled OrElse Not Visible Then
                    Return False
                End If
                ' Compares with the last UserModifiedReset snapshot, which starts at zero. For
                ' example, with Minimum 5 the control holds 5 before any reset, so it reports
                ' modified until UserModifiedReset is called.
                If Value = _modifiedValue Then Return False
                Return True
            End Get
        End Property

        ' #End Region

        ' #Region "独自イベント呼び出し"
        Public Function ErrorCheck() As Boolean Implements IInputError.ErrorCheck
            ' Clears earlier messages first, so each run reports only its own errors.
            Call ClearErrorItem()
            'エラーチェック対象
            If Not SharedControl.IsNeedControlAutoCheck(DirectCast(Me, Control), ErrorSetting, Me.ReadOnly) Then Return True

            Dim myErrorCheckingEventArgs As New ErrorCheckingEventArgs()
            ' Handlers can set Cancel to skip the built-in and handler checks.
            RaiseEvent ErrorChecking(Me, myErrorCheckingEventArgs)

            'ErrorCheckingイベント
            If myErrorCheckingEventArgs.Cancel Then
                ' A cancelled check counts as passed, but ErrorCheckResult is still raised.
                RaiseEvent ErrorCheckResult(Me, New ErrorCheckResultEventArgs(Me))
                Return True
            End If
            ' When the built-in checks fail, ErrorChecked is not raised, so handler messages are
            ' added only when the value is otherwise valid.
            If Not MyErrorCheck() Then
                RaiseEvent ErrorCheckResult(Me, New ErrorCheckResultEventArgs(Me))
                Return False
            End If


            Dim myErrorCheckedEventArgs As New ErrorCheckedEventArgs()

            'ErrorCheckedイベント
            RaiseEvent ErrorChecked(Me, myErrorCheckedEventArgs)

            ' Messages supplied by ErrorChecked handlers are appended to _errorInfo and shown on
            ' the form's provider together.
            If myErrorCheckedEventArgs.ErrorMessage.Count > 0 Then
                'エラーメッセージ有り
                For Each errMsg As String In myErrorCheckedEventArgs.ErrorMessage
                    _errorInfo.AddError(errMsg)
                Next
                MyForm.MyErrProvider.SetError(Me, _errorInfo(vbCrLf), _errorProviderSetting)
                'ErrorCheckResultイベント
                RaiseEvent ErrorCheckResult(Me, New ErrorCheckResultEventArgs(Me))
                Return False
            End If
            ' Every path past the auto-check filter raises ErrorCheckResult exactly once. A return
            ' from the filter raises none of the three events.
            RaiseEvent ErrorCheckResult(Me, New ErrorCheckResultEventArgs(Me))
            Return True
        End Function

        Public Sub ClearErrorItem() Implements IInputError.ClearErrorItem
            ' Creates a new info object instead of emptying the old one, then clears the
            ' provider's message for this control.
            _errorInfo = New InputErrorInfo
            MyForm.MyErrProvider.SetError(Me, "")
        End Sub

        ''' <summary>
        ''' Order is: clear errors, raise the cancelable ControlClearing, set Value when
        ''' IsControlClear is on, raise ControlCleared. Errors are cleared even when the clear is
        ''' cancelled.
        ''' </summary>
        Public Sub ControlClear() Implements IControlClear.ControlClear
            '勝手に初期化したらいけないかな
            Call ClearErrorItem()

            Dim myControlClearingEventArgs As New ControlClearingEventArgs
            RaiseEvent ControlClearing(Me, myControlClearingEventArgs)

            'キャンセルされた場合
            If myControlClearingEventArgs.Cancel Then Exit Sub

            If IsControlClear Then
                ' NumericUpDown rejects values outside Minimum..Maximum, so ClearValue must lie in
                ' that range. The default of zero fails when Minimum is above 0.
                Me.Value = _clearValue
            End If

            '変更イベント
            Dim myControlClearedEventArgs As New ControlClearedEventArgs
            ' Raised whether or not Value was changed, but not after a cancel.
            RaiseEvent ControlCleared(Me, myControlClearedEventArgs)
        End Sub

        Private _clearValue As Decimal = Decimal.Zero

        ''' <summary>
        ''' Snapshot compared by UserModified; updated only by UserModifiedReset.
        ''' </summary>
        Private _modifiedValue As Decimal = Decimal.Zero

        Public Sub UserModifiedReset() Implements IUserModified.UserModifiedReset
            '新しい内容を保持します
            _modifiedValue = Value
        End Sub

        ' #End Region

        Public Sub New()
            MyBase.New()
            '独自に初期化したプロパティをセットします。
        End Sub


        '#Region "独自メソッドオーバーライド"
        Dim _isCancelValidateCheck As Boolean = False

        ''' <summary>
        ''' Key flow: length helper, per-key check, then Enter/Tab handling. Returns that bypass
        ''' MyBase.OnKeyPress leave the key to whatever the helpers did to e.
        ''' </summary>
        Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
            ' In the designer none of the extended handling runs.
            If DesignMode Then GoTo DefaultErrChecl

            ' Clears any suppression left from an earlier keystroke before deciding whether this
            ' key moves focus.
            _isCancelValidateCheck = False
            ' 最大文字サイズチェック
            If SharedControl.MaxLengthSJisKeyPress(MyBase.Text, MyMaxLength, MyTextBox.SelectedText, e, True) Then GoTo ForcusMove
            'エラーチェック(独自)
            If ErrorCheckKeyPress(e) Then
                'エラーの場合はイベントのキャンセル
                e.Handled = True
                ' Returns without calling the base handler, so the rejected character is never
                ' applied.
                Return
            End If
            'Enterキー判定
            If SharedControl.IsKeyPressEnterOrTabKey(e) Then
                ' 必ずキャンセル
                e.Handled = True

                'フォーカスが移動可能か
                If Not ErrorCheckByControl() Then GoTo ForcusMove

                ' Raised only after the control has passed its own check; handlers can set
                ' MoveCancel to keep focus here.
                Dim myKeyPressEnterEventArgs As New KeyPressEnterEventArgs
                RaiseEvent KeyPressEnter(Me, myKeyPressEnterEventArgs)

                ' When IsMoveEnterKey is off, control falls through to the base handler with
                ' Handled already True, so the key is not applied.
                If _myControlSetting.IsMoveEnterKey Then
                    If Not myKeyPressEnterEventArgs.MoveCancel Then

                        'HACK :エラーチェックをキャンセルする
                        _isCancelValidateCheck = True

                        ' The flag is set just before the move, so the OnValidating that the focus
                        ' change triggers skips the check already done above. Holding Shift
                        ' reverses the direction.
                        Me.FindForm().SelectNextControl(Me, Not My.Computer.Keyboard.ShiftKeyDown, True, True, True)

                    End If
                    'ボタンをクリック可能にする
                    SharedControl.EnterKeyMoveClick(Me.FindForm)
                    ' EnterKeyMoveClick runs even when a handler cancelled the move.
                    Return
                End If
            End If

DefaultErrChecl:
            'エラーでなければデフォルトチェック
            MyBase.OnKeyPress(e)
            Return

' Target of the length-helper and failed-check jumps; it returns without calling the base handler.
ForcusMove:

            Return
        End Sub

        ''' <summary>
        ''' Runs the check when leaving the control unless this is design mode, validation checking
        ''' is off, the shared helper reports validation as suspended, or a keyboard move has just
        ''' checked.
        ''' </summary>
        Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
            Try
                ' The result of ErrorCheckByControl is discarded and e.Cancel is not set here, so
                ' an error appears on the provider but focus still leaves.
                If Not Me.DesignMode AndAlso _isErrorCheckValidate AndAlso
                        Not Utility.SharedControl.GetSuspendCheckValidate(Me) AndAlso Not _isCancelValidateCheck Then
                    'フォーカスが移動可能か
                    ErrorCheckByControl()
                End If
                'デフォルトチェック
                MyBase.OnValidating(e)
            Finally
                ' Finally resets the flag, so the suppression covers exactly one validation even
                ' if the base handler throws.
                _isCancelValidateCheck = False
            End Try
        End Sub

        Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
            If Me.DesignMode Then GoTo defonenter
            ' Selects the inner text box contents so that typing replaces the whole number.
            If _isSelectAll Then MyTextBox.SelectAll()
defonenter:
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnPreviewKeyDown(e As PreviewKeyDownEventArgs)
            If Not Me.DesignMode Then
                'TABキー処理
                If _isControlTabKey AndAlso e.KeyCode = Keys.Tab Then
                    ' Marking Tab as an input key stops WinForms dialog navigation from consuming
                    ' it, so the key reaches this control's key handling like Enter.
                    e.IsInputKey = True
                End If
            End If

            MyBase.OnPreviewKeyDown(e)

        End Sub

        ''' <summary>
        ''' キー押下の場合のエラーチェック
        ''' </summary>
        ''' <param name="e"></param>
        ''' <returns>エラーの場合はTrue</returns>
        Private Function ErrorCheckKeyPress(ByVal e As KeyPressEventArgs) As Boolean
            'DELETE時は無視
            If SharedControl.IsKeyPressSystemKey(e) Then Return False

            'キー入力文字
            Dim inputChar As String = e.KeyChar.ToString

            Return False
        End Function


        ''' <summary>
        ''' 独自のエラーチェック
        ''' </summary>
        ''' <returns></returns>
        Private Function MyErrorCheck() As Boolean
            '入力文字取得
            Dim inputText As String = Text

            'テキスト入力がない場合は、必須チェックのエラーとする
            If inputText.Length = 0 Then
                ' Empty text is reported as a required-input error before any numeric parsing.
                SetErrorItem(MyForm.MyErrMessage.ErrMsgMustInput)
                Return False
            End If

            '数値チェック
            'NumericUpDownなので整数部のチェックは必要無い
            If Not SharedCheck.IsNumeric(inputText, True, Integer.MaxValue, Integer.MaxValue) Then
                ' Placeholders are filled as: $param1$ the integer digit count from
                ' MaxNumericSeisu, $param2$ DecimalPlaces, $param3$ whether a minus sign is
                ' allowed, decided by Minimum < 0.
                Dim errMsgNumericOnly As String = MyForm.MyErrMessage.ErrMsgNumericOnly
                errMsgNumericOnly = errMsgNumericOnly.Replace("$param1$", MaxNumericSeisu.ToString)
                errMsgNumericOnly = errMsgNumericOnly.Replace("$param2$", DecimalPlaces.ToString)
                If IsNumericMinus Then
                    errMsgNumericOnly = errMsgNumericOnly.Replace("$param3$", "入力可能")
                Else
                    errMsgNumericOnly = errMsgNumericOnly.Replace("$param3$", "入力不可")
                End If
                SetErrorItem(errMsgNumericOnly)
                Return False
            End If

            ' Parsing runs only after the numeric check has accepted the text.
            Dim inputValue As Decimal = Decimal.Parse(inputText)

            '数値範囲チェック
            If Minimum > inputValue OrElse Maximum < inputValue Then
                ' For example, with Minimum 0, Maximum 100 and text "150", the message gets 0 and
                ' 以上 for the lower bound, and 100 and 以下 for the upper bound.
                Dim errMsgRange As String = MyForm.MyErrMessage.ErrMsgRangeW
                errMsgRange = errMsgRange.Replace("$param1$", Minimum.ToString)
                errMsgRange = errMsgRange.Replace("$param2$", "以上")
                errMsgRange = errMsgRange.Replace("$param3$", Maximum.ToString)
                errMsgRange = errMsgRange.Replace("$param4$", "以下")
                SetErrorItem(errMsgRange)
                Return False
            End If

            'エラー無い場合
            Return True
        End Function

        ''' <summary>
        ''' Formの取得（ほぼWindowsのFormを返す）
        ''' </summary>
        ''' <returns></returns>
        Private Function MyForm() As FormExBase
            ' DirectCast throws if the hosting form is not a FormExBase. Without a hosting form it
            ' returns Nothing, and the error-provider calls made through it then fail.
            Return DirectCast(Me.FindForm, FormExBase)
        End Function

        ''' <summary>
        ''' エラー内容を展開、表示
        ''' </summary>
        ''' <param name="errMsg"></param>
        Private Sub SetErrorItem(errMsg As String)
            'エラーメッセージ有り
            _errorInfo.AddError(errMsg)
            'フォームのエラープロバイダーにセットする	
            MyForm.MyErrProvider.SetError(Me, _errorInfo(vbCrLf), _errorProviderSetting)
        End Sub

#Region "その他"
        Private Sub EnterKeyWaitActionStart()
            '空
        End Sub

        Private Sub EnterKeyWaitActionEnd()
            '空
        End Sub

        ''' <summary>
        ''' DoNotCheck and UserCallOnly both count as passed here, so keyboard and validation checks
        ''' never run in those modes. Only an explicit ErrorCheck call checks them.
        ''' </summary>
        Private Function ErrorCheckByControl() As Boolean
            'エラーチェックしないまたはユーザー責任
            If ErrorSetting.RunErrorCheck = ControlErrorCheckMode.DoNotCheck OrElse
                    ErrorSetting.RunErrorCheck = ControlErrorCheckMode.UserCallOnly Then Return True

            If Not ErrorCheck() Then
                ' Selects the text after a failed check so that the user can retype the value at
                ' once.
                MyTextBox.SelectAll()
                Return False
            End If
            Return True
        End Function

        Protected ReadOnly Property MyTextBox As TextBox
            Get
                ' Returns the first TextBox among the child controls. First throws if there is
                ' none.
                Return Me.Controls.OfType(Of TextBox).Select(Of TextBox)(Function(x) x).First
            End Get
        End Property

        ''' <summary>
        ''' Builds the widest text the range allows: one character for a sign when Minimum &lt; 0,
        ''' DecimalPlaces plus one for the point, and the longer integer part of Minimum and
        ''' Maximum. For example, Minimum -10.5, Maximum 999.99 and DecimalPlaces 2 give 1 + 3 + 3 =
        ''' 7, which matches "-999.99".
        ''' </summary>
        Protected ReadOnly Property MyMaxLength As Integer
            Get
                '+に関するサイズ
                Dim result As Integer = 0
                If Minimum < 0 Then
                    result += 1
                End If

                '小数点に関するサイズ
                If DecimalPlaces > 0 Then
                    result += DecimalPlaces + 1
                End If

                Dim seisuSize As Integer = 0
                Dim range As New List(Of String)
                ' The minus sign is stripped so that it does not count toward the integer width;
                ' it is counted separately above.
                range.Add(Minimum.ToString.Replace("-", ""))
                range.Add(Maximum.ToString.Replace("-", ""))

                '小数点での位置で判定
                For Each sele As String In range
                    ' Only the digits before the point count, so a bound such as 100.00 gives 3.
                    If sele.IndexOf("."c) <> -1 Then
                        'ピリオド検索
                        sele = sele.Substring(0, sele.IndexOf("."c))
                    End If
                    If sele.Length > seisuSize Then
                        seisuSize = sele.Length
                    End If
                Next

                Return result + seisuSize
            End Get
        End Property

        Protected ReadOnly Property IsNumericMinus As Boolean
            Get
                If Minimum < 0 Then Return True
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Same integer-width rule as MyMaxLength, without sign or decimals. For example, Minimum 0
        ''' and Maximum 1000 give 4. It fills $param1$ of the numeric-only message.
        ''' </summary>
        Protected ReadOnly Property MaxNumericSeisu As Integer
            Get
                '整数部に関する物
                Dim seisuSize As Integer = 0
                Dim range As New List(Of String)
                range.Add(Minimum.ToString.Replace("-", ""))
                range.Add(Maximum.ToString.Replace("-", ""))
                '小数点での位置で判定
                For Each sele As String In range
                    If sele.IndexOf("."c) <> -1 Then
                        'ピリオド検索
                        sele = sele.Substring(0, sele.IndexOf("."c))
                    End If
                    If sele.Length > seisuSize Then
                        seisuSize = sele.Length
                    End If
                Next

                Return seisuSize
            End Get
        End Property
#End Region

    End Class
End Namespace

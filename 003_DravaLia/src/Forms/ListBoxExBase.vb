' Extends the standard ListBox with input checking, clearing, change tracking and keyboard
' navigation for forms built on FormExBase. A check can start in three ways: a direct ErrorCheck
' call, Enter or Tab in OnKeyPress, or OnValidating. The last two go through ErrorCheckByControl,
' which honours ErrorSetting.RunErrorCheck. Messages are gathered in _errorInfo and shown through
' the owning form's error provider, and ClearErrorItem replaces _errorInfo before each check.
' OnKeyPress and OnValidating share _isCancelValidateCheck so that a check started by Enter is not
' repeated when the focus move raises Validating. UserModified compares the current selection with
' a snapshot taken by UserModifiedReset, and ControlClear does not refresh that snapshot.
Imports System.ComponentModel
Imports DravaLia.Errors
Imports DravaLia.EnumType
Imports DravaLia.Utility
Imports DravaLia.Intfs

Namespace Forms

    ''' <summary>
    ''' 独自機能を持った標準ListBoxコントロール
    ''' </summary>
    <ToolboxBitmap(GetType(System.Windows.Forms.ListBox))> _
    Public Class ListBoxExBase
        Inherits System.Windows.Forms.ListBox
        Implements IControlClear, _
            ILinkControl, _
            IInputControl, _
            IInputError, _
            IUserModified


        ''' <summary>
        ''' 入力関連のコントロール全般が共通で実装する項目
        ''' </summary>
        Private _myControlSetting As New InputControlSetting


        ''' <summary>
        ''' 他コントロールのEnabled/Visibleを連動処理する際に使用する内容
        ''' </summary>
        <Browsable(True), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
        Description("他のコントロールのEnabledやVisibleなどの連動情報を設定します。"), _
        Category("Extend - 動作")> _
        Public ReadOnly Property LinkControl() As List(Of LinkControlSetteing) Implements ILinkControl.LinkControl
            Get
                ' Returns the same list instance every time; because of the Content serialization
                ' setting, the designer fills this list rather than replacing it.
                Return _linkControl
            End Get
        End Property
        Private _linkControl As New List(Of LinkControlSetteing)


        ''' <summary>
        ''' Enabledが変更されているかのイベント処理
        ''' </summary>
        Public Event EnabledAnyChanged(ByVal sender As Object, ByVal e As EventArgs) Implements ILinkControl.EnabledAnyChanged


        ''' <summary>
        ''' Visibleが変更されているかのイベント処理
        ''' </summary>
        Public Event VisibleAnyChanged(ByVal sender As Object, ByVal e As EventArgs) Implements ILinkControl.VisibleAnyChanged


        ''' <summary>
        ''' Enabled設定時の処理
        ''' </summary>
        Public Overloads Property Enabled As Boolean
            Get
                Return MyBase.Enabled
            End Get
            Set(ByVal value As Boolean)
                ' Enabled and Visible are shadowed, not overridden, so a caller holding the
                ' control as a plain Control or ListBox sets the base property without raising
                ' EnabledAnyChanged. Through this type, the event fires after every assignment,
                ' even when the value does not change.
                MyBase.Enabled = value
                OnEnabledAnyChanged(New EventArgs)
            End Set
        End Property


        ''' <summary>
        ''' Enabled変更理由書き込み
        ''' </summary>
        Protected Friend Overloads Sub OnEnabledAnyChanged(ByVal e As EventArgs) Implements ILinkControl.OnEnabledAnyChanged
            'デザイナー時には行われない
            If Not Me.DesignMode Then
                ' The DesignMode guard keeps linked-control handlers from running while the form
                ' is open in the designer.
                RaiseEvent EnabledAnyChanged(Me, e)
            End If
        End Sub


        ''' <summary>
        ''' Visible設定時の処理
        ''' </summary>
        Public Overloads Property Visible As Boolean
            Get
                Return MyBase.Visible
            End Get
            Set(ByVal value As Boolean)
                MyBase.Visible = value
                OnVisibleAnyChanged(New EventArgs)
            End Set
        End Property


        ''' <summary>
        ''' Visible変更理由書き込み
        ''' </summary>
        Protected Friend Overloads Sub OnVisibleAnyChanged(ByVal e As EventArgs) Implements ILinkControl.OnVisibleAnyChanged
            'デザイナー時には行われない
            If Not Me.DesignMode Then
                RaiseEvent VisibleAnyChanged(Me, e)
            End If
        End Sub


        ''' <summary>
        ''' エラーチェックが開始されたことを通知するイベント処理
        ''' </summary>
        Public Event ErrorChecking(ByVal sender As Object, ByVal e As ErrorCheckingEventArgs) Implements IInputError.ErrorChecking


        ''' <summary>
        ''' エラーチェックが終了されたことを通知するイベント処理
        ''' </summary>
        Public Event ErrorChecked(ByVal sender As Object, ByVal e As ErrorCheckedEventArgs) Implements IInputError.ErrorChecked


        ''' <summary>
        ''' エラーチェックが終了されたことを通知するイベント処理
        ''' </summary>
        Public Event ErrorCheckResult(ByVal sender As Object, ByVal e As ErrorCheckResultEventArgs) Implements IInputError.ErrorCheckResult


        ''' <summary>
        ''' 入力後にEnterが押下されたことを通知するイベント処理
        ''' </summary>
        Public Event KeyPressEnter(ByVal sender As Object, ByVal e As KeyPressEnterEventArgs) Implements IInputControl.KeyPressEnter


        ''' <summary>
        ''' 初期化が開始されたことを通知するイベント処理
        ''' </summary>
        Public Event ControlClearing(ByVal sender As Object, ByVal e As ControlClearingEventArgs) Implements IControlClear.ControlClearing


        ''' <summary>
        ''' 初期化が終了されたことを通知するイベント処理
        ''' </summary>
        Public Event ControlCleared(ByVal sender As Object, ByVal e As ControlClearedEventArgs) Implements IControlClear.ControlCleared


        ''' <summary>
        ''' 入力関連のコントロール全般での共通設定
        ''' </summary>
        <Browsable(True), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
        DefaultValue(False), _
        Description("入力関連のコントロール全般での共通設定を行います。"), _
        Category("Extend - 動作")> _
        Public ReadOnly Property ControlSetting() As InputControlSetting Implements IInputControl.ControlSetting
            Get
                ' Read-only and backed by one instance for the control's lifetime, so settings are
                ' changed on the returned object.
                Return _myControlSetting
            End Get
        End Property


        ''' <summary>
        ''' Tabキーを独自にコントロールする場合はTrueを設定
        ''' </summary>
        <Browsable(True), _
        DefaultValue(True), _
        Description("TABキーを独自に制御する場合はTrueを設定します。Trueの場合には、フォーカス移動などEnterキーと同様の振る舞いを行います。"), _
        Category("Extend - 動作")> _
        Public Overridable Property IsControlTabKey() As Boolean Implements IInputControl.IsControlTabKey
            Get
                Return _isControlTabKey
            End Get
            Set(ByVal value As Boolean)
                _isControlTabKey = value
            End Set
        End Property
        ''' <summary>
        ''' The initial value matches the DefaultValue attribute, so the designer writes this
        ''' property only when it is set to False.
        ''' </summary>
        Private _isControlTabKey As Boolean = True


        ''' <summary>
        ''' バリデータのイベント使用フラグ
        ''' </summary>
        <Browsable(True), _
        DefaultValue(True), _
        Description("Validateイベントを使用してEnterキーが押された場合にエラーチェックを同様に実行する場合はTrueを設定します。"), _
        Category("Extend - 動作")> _
        Public Overridable Property IsErrorCheckValidate() As Boolean Implements IInputControl.IsErrorCheckValidate
            Get
                Return _isErrorCheckValidate
            End Get
            Set(ByVal value As Boolean)
                _isErrorCheckValidate = value
            End Set
        End Property
        Private _isErrorCheckValidate As Boolean = True


        ''' <summary>
        ''' エラー処理の内容(このタスク内でのエラー情報を保持)
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property ErrorInfo() As InputErrorInfo Implements IInputError.ErrorInfo
            Get
                ' ClearErrorItem assigns a new InputErrorInfo on every check, so a reference read
                ' before a check does not see the messages that check adds; read the property
                ' again afterwards.
                Return _errorInfo
            End Get
        End Property
        Private _errorInfo As New InputErrorInfo


        ''' <summary>
        ''' エラープロバイダの表示設定(デフォルト設定と異なる表示を行う場合)
        ''' </summary>
        <Browsable(True), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
        Description("コントロール独自でエラープロバイダの表示方法を指定する場合に設定する内容です。"), _
        Category("Extend - エラーチェック")> _
        Public ReadOnly Property ErrorProviderSetting() As InputErrorProviderSetting Implements IInputError.ErrorProviderSetting
            Get
                Return _errorProviderSetting
            End Get
        End Property
        Private _errorProviderSetting As New InputErrorProviderSetting


        ''' <summary>
        ''' 動作設定(デフォルト設定と異なる動作を行う場合)
        ''' </summary>
        <Browsable(True), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Content), _
        Description("コントロールで処理するエラー処理(動作など)を指定する場合に設定する内容です。"), _
        Category("Extend - エラーチェック")> _
        Public ReadOnly Property ErrorSetting() As InputErrorSetting Implements IInputError.ErrorSetting
            Get
                Return _errorSetting
            End Get
        End Property
        Private _errorSetting As New InputErrorSetting


        ''' <summary>
        ''' 選択必須指定(True：必須チェック, False：必須チェックなし)
        ''' </summary>
        <Browsable(True), _
        DefaultValue(True), _
        Description("必須選択チェックを行うかを設定します。必須チェックを行う場合はTrueに設定してください。"), _
        Category("Extend - エラーチェック")> _
        Public Property IsMustSelect() As Boolean
            Get
                Return _isMustSelect
            End Get
            Set(ByVal value As Boolean)
                _isMustSelect = value
            End Set
        End Property
        ''' <summary>
        ''' Required by default; with False, an empty selection passes ErrorCheck before
        ''' MyErrorCheck or ErrorChecked runs.
        ''' </summary>
        Private _isMustSelect As Boolean = True


        ''' <summary>
        ''' 初期化を行うか
        ''' </summary>
        <Browsable(True), _
        DefaultValue(True), _
        Description("自動でクリア処理を行う場合はTrueを設定します。"), _
        Category("Extend - 初期化")> _
        Public Property IsControlClear() As Boolean Implements IControlClear.IsControlClear
            Get
                Return _isControlClear
            End Get
            Set(ByVal value As Boolean)
                _isControlClear = value
            End Set
        End Property
        Private _isControlClear As Boolean = True


        ''' <summary>
        ''' クリア処理時に行う値を設定します
        ''' </summary>
        <Browsable(True), _
        DefaultValue(GetType(ClearValueMode), "SelectTop"), _
        Description("[ IsControlClearプロパティ = True ]が選択されている場合に実行されるクリア内容です"), _
        Category("Extend - 初期化")> _
        Public Property ClearValue() As ClearValueMode
            Get
                Return _clearValue
            End Get
            Set(ByVal value As ClearValueMode)
                _clearValue = value
            End Set
        End Property
        ''' <summary>
        ''' Must agree with the "SelectTop" string in the DefaultValue attribute so the designer can
        ''' tell when the value differs from the default.
        ''' </summary>
        Private _clearValue As ClearValueMode = ClearValueMode.SelectTop


        ''' <summary>
        ''' クリア後に行われた入力内容を管理するリスト
        ''' </summary>
        Private _modifiedValue As New List(Of Integer)


        ''' <summary>
        ''' ListBoxがユーザーにより場合にTrueが返ります
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property UserModified() As Boolean Implements IUserModified.UserModified
            Get

                '無効化されている場合には例外
                If Me.Enabled = False OrElse Me.Visible = False Then
                    ' A disabled or hidden list always reports no user change, whatever its
                    ' selection is.
                    Return False
                End If

                'カウント数比較
                If Me.SelectedIndices.Count <> _modifiedValue.Count Then
                    ' Example: snapshot [2] and current selection [2, 5] differ in count, so the
                    ' result is True without comparing indices.
                    Return True
                End If

                '選択されている値を比較
                For i = 0 To Me.SelectedIndices.Count - 1
                    ' This compares position by position, so it relies on SelectedIndices giving
                    ' indices in the same order as when UserModifiedReset copied them; snapshot
                    ' [1, 3] against [1, 4] returns True at position 1.
                    If Me.SelectedIndices(i) <> _modifiedValue(i) Then
                        Return True
                    End If
                Next

                ' Reached when counts and every index match, including the case of no selection
                ' against an empty snapshot.
                Return False
            End Get
        End Property


        ''' <summary>
        ''' 個々の項目に対するエラーチェックを行います
        ''' </summary>
        Public Function ErrorCheck() As Boolean Implements Intfs.IInputError.ErrorCheck

            'エラー項目の初期化
            ClearErrorItem()

            'エラーチェック処理のイベント
            Dim evArgs As New ErrorCheckingEventArgs
            ' Each path out of this method raises ErrorCheckResult exactly once. Cancelling
            ' ErrorChecking skips every rule and reports success, with the error info already
            ' emptied by ClearErrorItem.
            RaiseEvent ErrorChecking(Me, evArgs)
            If evArgs.Cancel Then
                'エラーチェック終了
                RaiseEvent ErrorCheckResult(Me, New ErrorCheckResultEventArgs(Me))
                Return True
            End If

            '必須処理
            If _isMustSelect = False AndAlso Me.SelectedIndex = -1 Then
                ' When selection is optional and nothing is selected, the check ends here, so
                ' ErrorChecked handlers never get to add messages for an empty optional list.
                RaiseEvent ErrorCheckResult(Me, New ErrorCheckResultEventArgs(Me))
                Return True
            End If

            '個々の必須処理など(デフォルト設定の動作+項目独自の時の動作)
            If MyErrorCheck() = False Then
                ' MyErrorCheck has already recorded its message and updated the error provider, so
                ' this path only reports the result and skips ErrorChecked.
                RaiseEvent ErrorCheckResult(Me, New ErrorCheckResultEventArgs(Me))
                Return False
            End If


            'エラーチェック処理のイベント
            Dim evArgs2 As New ErrorCheckedEventArgs
            ' ErrorChecked lets handlers add their own rules by putting messages into ErrorMessage
            ' once the built-in required check has passed.
            RaiseEvent ErrorChecked(Me, evArgs2)

            If evArgs2.ErrorMessage.Count > 0 Then
                'エラー項目があればエラー情報を書き込み終了

                'エラー情報の書き込み
                For Each msg In evArgs2.ErrorMessage
                    ' The messages are appended to the error info emptied by ClearErrorItem at the
                    ' start of this call, so only this check's messages are shown.
                    _errorInfo.AddError(msg)
                Next

                'エラープロバイダは苦肉の策で表示
                MyForm.MyErrProvider.SetError(Me, _errorInfo(vbCrLf), _errorProviderSetting)

                ' This return value feeds ErrorCheckByControl, where False stops the Enter key
                ' from moving focus.
                RaiseEvent ErrorCheckResult(Me, New ErrorCheckResultEventArgs(Me))
                Return False
            Else
                RaiseEvent ErrorCheckResult(Me, New ErrorCheckResultEventArgs(Me))
                Return True
            End If

        End Function


        ''' <summary>
        ''' エラープロバイダ表示内容を初期化
        ''' </summary>
        Public Sub ClearErrorItem() Implements Intfs.IInputError.ClearErrorItem

            ' A new instance is assigned rather than clearing the old one, so earlier references
            ' to ErrorInfo keep the previous messages.
            _errorInfo = New InputErrorInfo
            ' MyForm is used here too, so even a clear needs the control to be placed on a
            ' FormExBase.
            MyForm.MyErrProvider.SetError(Me, "")

        End Sub


        ''' <summary>
        ''' 初期化処理を行います
        ''' </summary>
        Public Sub ControlClear() Implements Intfs.IControlClear.ControlClear

            'エラー項目の初期化
            ClearErrorItem()

            'コントロールクリア処理のイベント
            Dim evArgs As New ControlClearingEventArgs
            RaiseEvent ControlClearing(Me, evArgs)
            ' A cancelled clear still leaves the errors cleared above, but it does not change the
            ' selection or raise ControlCleared.
            If evArgs.Cancel Then
                Return
            End If


            ' When IsControlClear is False, only the error display is reset, and both clearing
            ' events are still raised.
            If IsControlClear Then
                '初期化処理を実行する場合
                Select Case ClearValue
                    '先頭を選択
                    Case Forms.ListBoxExBase.ClearValueMode.SelectTop
                        'ListBox: * SelectedIndex 値を 0 ～ Items.Count の範囲にする必要があります。
                        If Me.Items.Count > 0 Then
                            ' Setting SelectedIndex to 0 on an empty list would throw
                            ' ArgumentOutOfRangeException, so an empty list keeps its current
                            ' state.
                            Me.SelectedIndex = 0
                        End If

                        '選択解除
                    Case Forms.ListBoxExBase.ClearValueMode.UnSelect
                        ' Deselects every item, which also covers lists that allow multiple
                        ' selection.
                        Me.ClearSelected()
                End Select
            End If

            'コントロールクリア処理のイベント
            Dim evArgs2 As New ControlClearedEventArgs
            ' The UserModified snapshot is not updated here, so a clear that changes the selection
            ' makes UserModified True until UserModifiedReset is called.
            RaiseEvent ControlCleared(Me, evArgs2)

        End Sub


        ''' <summary>
        ''' フォーム表示時と同じ状態にリセットされます
        ''' </summary>
        Public Sub UserModifiedReset() Implements IUserModified.UserModifiedReset
            ' A new list is built instead of emptying the old one, and the current SelectedIndices
            ' are copied into it as the baseline for UserModified.
            _modifiedValue = New List(Of Integer)
            For i = 0 To SelectedIndices.Count - 1
                _modifiedValue.Add(SelectedIndices(i))
            Next
        End Sub


        ''' <summary>
        ''' 指定された値がListBoxのValueMember(項目)の値に存在するかをチェックする
        ''' </summary>
        Public Function IsValueMember(ByVal key As Object) As Boolean
            ' Delegates to GetValueMemberIndex; any index other than -1 means a match.
            If GetValueMemberIndex(key) = -1 Then
                Return False
            End If

            Return True
        End Function


        ''' <summary>
        ''' 指定されたValueMemberのインデックス番号を取得します
        ''' </summary>
        Public Function GetValueMemberIndex(ByVal key As Object) As Integer
            'データソースにオブジェクトが指定されていない場合
            If Me.DataSource Is Nothing OrElse Me.Items.Count = 0 Then
                ' Items added directly, without a DataSource, are never searched, so the result is
                ' always -1 for them.
                Return -1
            End If

            'プロパティを取得
            Dim p As System.Reflection.PropertyInfo = Me.Items(0).GetType.GetProperty(Me.ValueMember)

            '一致する要素を検索
            Dim a = From x In Me.Items _
                    Where Object.Equals(p.GetValue(x, Nothing), key) _
                    Select Me.Items.IndexOf(x)

            ' The ValueMember property is looked up on the type of the first item only. The query
            ' runs here on Count and runs again on First. Object.Equals compares boxed types, so
            ' an Integer key 1 does not match a Long value 1. IndexOf gives the first equal item,
            ' so duplicate values resolve to the lowest index.
            If a.Count = 0 Then
                Return -1
            End If

            '一致する項目は1番目のもの
            Return a.First
        End Function


        ''' <summary>
        ''' 指定されたValueMemberの項目を取得します
        ''' </summary>
        Public Function GetValueMemberItem(ByVal key As Object) As Object
            Dim g As Integer = GetValueMemberIndex(key)
            If g = -1 Then
                ' Nothing means no match, so a matching item that is itself Nothing cannot be told
                ' apart from no match.
                Return Nothing
            End If

            Return Me.Items(g)
        End Function


        ''' <summary>
        ''' 指定されたValueMemberに対応するDisplayMemberの値を取得します
        ''' </summary>
        Public Function GetValueMemberDisplayMember(ByVal key As Object) As String
            Dim g As Integer = GetValueMemberIndex(key)
            If g = -1 Then
                ' An empty string means no match, which looks the same as a matching item whose
                ' display value is empty.
                Return ""
            End If

            ' DirectCast does not convert, so the DisplayMember value must already be a String or
            ' Nothing.
            Return DirectCast(SharedReflection.GetProperty(Me.Items(g), Me.DisplayMember), String)
        End Function


        ''' <summary>
        ''' キー入力時の処理
        ''' </summary>
        Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)

            'デザイナー時には行われない
            If Me.DesignMode Then
                ' In design mode all custom handling is skipped and the key goes straight to the
                ' base class.
                GoTo CallBase
            End If


            ' Cleared on every key press so that a True left from an earlier Enter cannot stop a
            ' later Validating check.
            _isCancelValidateCheck = False 'True時には、1度チェックを行わなかったことになる


            'Enterキーが押された場合の時には、入力値のエラーチェック及びフォーカス移動を行う
            If SharedControl.IsKeyPressEnterOrTabKey(e) Then

                '音は破棄
                e.Handled = True


                'エラーチェック
                If ErrorCheckByControl() = False Then
                    ' A failed check leaves focus where it is and does not call the base class;
                    ' Handled was already set to True.
                    Return
                End If


                'Enterキー押下完了通知イベント
                Dim evArgs2 As New KeyPressEnterEventArgs
                ' Raised only after the check passes; handlers can set MoveCancel to keep focus
                ' here, but the button click below still runs.
                RaiseEvent KeyPressEnter(Me, evArgs2)

                'フォーカス移動処理
                If _myControlSetting.IsMoveEnterKey Then

                    '独自実装にてフォーカス移動を無効とする場合
                    If evArgs2.MoveCancel = False Then

                        'フォーカス移動
                        _isCancelValidateCheck = True 'フォーカス移動時にValidateが呼ばれる場合でも1度のみ実行とする
                        ' The flag is set before moving focus because SelectNextControl raises
                        ' Validating, which would otherwise run ErrorCheck a second time;
                        ' OnValidating resets the flag in its Finally block. Holding Shift moves
                        ' focus backward.
                        Me.FindForm.SelectNextControl(Me, Not My.Computer.Keyboard.ShiftKeyDown, True, True, True)
                    End If

                    '仮ボタンクリック処理
                    SharedControl.EnterKeyMoveClick(Me.FindForm)

                    ' When Enter moves focus, the base OnKeyPress is skipped, so KeyPress
                    ' subscribers do not see Enter or Tab; otherwise the key falls through with
                    ' Handled set to True.
                    Return
                End If
            End If

CallBase:
            MyBase.OnKeyPress(e)

        End Sub


        ''' <summary>
        ''' この変数が1度しか通らない制御(ClickがEnter・Space両方で呼ばれてしまう問題の対応用)
        ''' </summary>
        Private _isCancelValidateCheck As Boolean = False


        ''' <summary>
        ''' フォーカスが離された場合の処理
        ''' </summary>
        Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)

            ' Try/Finally clears the flag even if the check throws, so the skip applies to only
            ' one validation.
            Try
                'デザイナー時には行われない
                'ルールが設定されていない時には、エラーの問題がないためValidateそのものは発生させない
                'エラーチェック一時停止設定がされている場合は以下を行わない
                'この変数Trueの時には、1度チェックを行わなかったことになる
                If Not Me.DesignMode AndAlso _
                    _isErrorCheckValidate AndAlso _
                    Not SharedControl.GetSuspendCheckValidate(Me) AndAlso _
                    Not _isCancelValidateCheck Then

                    'エラーチェック
                    ErrorCheckByControl()
                End If

                ' The check result is not written to e.Cancel, so a failed check shows the error
                ' but does not hold focus here.
                MyBase.OnValidating(e)
            Finally
                'Enter押下時の処理で1度のみ実行されるチェックを作るための対応
                _isCancelValidateCheck = False
            End Try

        End Sub


        ''' <summary>
        ''' Controlキーの制御
        ''' </summary>
        Protected Overrides Sub OnPreviewKeyDown(ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs)
            'デザイナー時には行われない
            If Not Me.DesignMode AndAlso _isControlTabKey Then
                If e.KeyCode = Keys.Tab Then
                    ' Marking Tab as an input key sends it to the control's own key events instead
                    ' of the form's focus navigation, which lets OnKeyPress handle it.
                    e.IsInputKey = True
                End If
            End If
            MyBase.OnPreviewKeyDown(e)
        End Sub


        ''' <summary>
        ''' 一般的なエラーチェック処理を行う(継承先にて処理追加可能)
        ''' </summary>
        Private Function MyErrorCheck() As Boolean

            ' SelectedIndex is -1 when nothing is selected; this is the only built-in rule, and it
            ' records its message through SetErrorItem.
            If _isMustSelect AndAlso Me.SelectedIndex = -1 Then
                SetErrorItem(MyForm.MyErrMessage.ErrMsgMustSelect)
                Return False
            End If

            Return True
        End Function


        ''' <summary>
        ''' エラー情報の書き込み(個々での特別処理)
        ''' </summary>
        Private Sub SetErrorItem(ByVal errMsg As String)

            ' Messages add up within one check and are reset only by ClearErrorItem.
            _errorInfo.AddError(errMsg)

            ' The combined error text is built by passing vbCrLf to the error info's default
            ' member and is shown with this control's provider settings.
            MyForm.MyErrProvider.SetError(Me, _errorInfo(vbCrLf), _errorProviderSetting)

        End Sub


        ''' <summary>
        ''' フォームを取得
        ''' </summary>
        Private Function MyForm() As FormExBase
            ' DirectCast throws if the hosting form is not a FormExBase, and FindForm returns
            ' Nothing when the control has no form, so error display needs a FormExBase host.
            Return DirectCast(Me.FindForm, FormExBase)
        End Function


        ''' <summary>
        ''' コントロールでのエラーチェック処理
        ''' </summary>
        Private Function ErrorCheckByControl() As Boolean
            ' Key presses and Validating go through this method. NonCheck and UserCallOnly both
            ' report success, so Enter still moves focus, while ErrorCheck can still be called
            ' directly.
            If ErrorSetting.RunErrorCheck = ControlErrorCheckMode.NonCheck OrElse _
                ErrorSetting.RunErrorCheck = ControlErrorCheckMode.UserCallOnly Then

                'Nonは実行されない
                Return True

            ElseIf ErrorCheck() = False Then

                ' Any failure from ErrorCheck is passed on unchanged to OnKeyPress, which then
                ' keeps focus on the list.
                Return False
            End If

            Return True
        End Function


        ''' <summary>
        ''' クリア値設定
        ''' </summary>
        Public Enum ClearValueMode As Integer

            ''' <summary>
            ''' 先頭値を選択
            ''' </summary>
            SelectTop = 0

            ''' <summary>
            ''' 未選択状態にする
            ''' </summary>
            UnSelect = 1

        End Enum

    End Class

End Namespace

' Extends the standard WinForms button with keyboard-triggered clicks, exit and clear behaviour,
' Enabled/Visible change events for linked controls, and an optional wait window around the click
' body. OnClick is the hub: it blocks reentry with _isClickNow and may set a wait cursor. It then
' either closes or clears the form, or raises ClickBefore and runs the base click. The base click
' runs directly, inside a BackgroundWorkerWaitWindow, or from the Shown handler of a modal
' WaitWindow. The WaitWindow* members act on whichever window field OnClick last assigned.
' Key-triggered clicks work only after AddHandlerFormKeyDown hooks the parent form's KeyDown to
' FormKeyDown.
Imports System.ComponentModel
Imports DravaLia.Intfs
Imports DravaLia.Exceptions

Namespace Forms
''' <summary>
''' Uses the stock Button toolbox icon; the class must sit on a FormExBase for its clear and
''' wait-window paths, because OnClick casts FindForm to that type.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Button))> _
Public Class ButtonExBase
    Inherits System.Windows.Forms.Button
    Implements ILinkControl

    Public Sub New()
        MyBase.New()

    End Sub

    '   共通設定

    '------------------------------------------------------------------------------------------
    ' LinkControl
    '------------------------------------------------------------------------------------------
    <Browsable(True) _
    , DesignerSerializationVisibility(DesignerSerializationVisibility.Content) _
    , Description("他のコントロールのEnabledやVisibleなどの連動情報を設定します。") _
    , Category("Extend - 動作")>
    Public ReadOnly Property LinkControl() As List(Of LinkControlSetteing) Implements ILinkControl.LinkControl
        Get
            ' Always the same list instance, which is why the property can be read-only. Content
            ' serialization makes the designer write the items into this list rather than
            ' assigning a new one.
            Return _linkControl
        End Get
    End Property

    '------------------------------------------------------------------------------------------
    ' Enableチェンジ時発動
    '------------------------------------------------------------------------------------------
    Public Event EnabledAnyChanged(sender As Object, e As EventArgs) _
        Implements ILinkControl.EnabledAnyChanged
    ''' <summary>
    ''' Hides, not overrides, the base Enabled, so the change event fires only when the property is
    ''' set through a ButtonExBase-typed reference. It fires on every assignment, even when the
    ''' value does not change.
    ''' </summary>
    Public Overloads Property Enabled As Boolean
        Set(value As Boolean)
            MyBase.Enabled = value
            OnEnabledAnyChanged(New System.EventArgs)
        End Set
        Get
            Return MyBase.Enabled
        End Get
    End Property
    ''' <summary>
    ''' Suppressed in the designer so linked controls are not toggled while the form is being
    ''' edited.
    ''' </summary>
    Protected Friend Overloads Sub OnEnabledAnyChanged(e As EventArgs) _
        Implements ILinkControl.OnEnabledAnyChanged
        If Not Me.DesignMode Then
            RaiseEvent EnabledAnyChanged(Me, e)
        End If
    End Sub

    '----------------------------------------------------------------------------------
    'VisibleAnyChanged
    '----------------------------------------------------------------------------------
    Public Event VisibleAnyChanged(sender As Object, e As EventArgs) _
        Implements ILinkControl.VisibleAnyChanged
    ''' <summary>
    ''' Same hiding rule as Enabled: setting Visible through a Control-typed reference skips
    ''' VisibleAnyChanged.
    ''' </summary>
    Public Overloads Property Visible As Boolean
        Set(value As Boolean)
            MyBase.Visible = value
            OnVisibleAnyChanged(New System.EventArgs)
        End Set
        Get
            Return MyBase.Visible
        End Get
    End Property
    Protected Friend Overloads Sub OnVisibleAnyChanged(e As EventArgs) _
        Implements ILinkControl.OnVisibleAnyChanged
        If Not Me.DesignMode Then
            RaiseEvent VisibleAnyChanged(Me, e)
        End If
    End Sub
    ' ---------------------------------------
    ' [ClickBefore]
    ' ---------------------------------------
    Public Delegate Sub ClickBeforeEventHandler(sender As Object, e As ButtonClickBeforeEventArgs)
    ''' <summary>
    ''' Raised from OnClick after the exit and clear checks, just before the wait window or the base
    ''' click. It is not raised for exit or clear buttons.
    ''' </summary>
    Public Event ClickBefore As ClickBeforeEventHandler

    ' ---------------------------------------
    ' [ClickForWaitThreadRun]
    '   クリックイベント(WaitForm表示中に動く処理)
    ' ---------------------------------------
    Public Delegate Sub ClickForWaitThreadRunEventHandler(sender As Object, e As ClickForWaitThreadRunEventArgs)
    ''' <summary>
    ''' Raised only from the WaitWindowDoWork handler of the background wait window, with a fresh
    ''' args object each time.
    ''' </summary>
    Public Event ClickForWaitThreadRun As ClickForWaitThreadRunEventHandler

    ''' <summary>
    ''' Each member has the same numeric value as the matching Keys code, so FormKeyDown compares
    ''' e.KeyCode to it directly; None is 0, which AddHandlerFormKeyDown treats as no key.
    ''' </summary>
    Public Enum OnClickKeys
        None = 0
        F1 = Keys.F1
        F2 = Keys.F2
        F3 = Keys.F3
        F4 = Keys.F4
        F5 = Keys.F5
        F6 = Keys.F6
        F7 = Keys.F7
        F8 = Keys.F8
        F9 = Keys.F9
        F10 = Keys.F10
        F11 = Keys.F11
        F12 = Keys.F12
        Esc = Keys.Escape
        Enter = Keys.Enter
    End Enum
    Dim _onClickKey As OnClickKeys = OnClickKeys.None
    Dim _isOnClickCtrlKey As Boolean = False
    Dim _isOnClickShiftKey As Boolean = False
    ''' <summary>
    ''' Defaults to True, so by default a matched key moves focus to the button before clicking.
    ''' </summary>
    Dim _onClickKeyWithFocus As Boolean = True

    Dim _isExitButton As Boolean = False
    Dim _isClearButton As Boolean = False
    ''' <summary>
    ''' Created once and exposed only through the read-only InputAreaSetting, so designer content is
    ''' added to this instance.
    ''' </summary>
    Dim _InputAreaSetting As New List(Of ButtonInputAreaSetting)    '   ＩＡ連動設定
    Dim _linkControl As New List(Of LinkControlSetteing)            '   他コントロールオブジェクト制御情報
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '   [ OnClickKy ]
    '       Clickイベントにキーを割り当てるプロパティ
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    <Browsable(True) _
    , DefaultValue(GetType(OnClickKeys), "None") _
    , Description("指定されたキーが押された場合にClickイベントを生成します。" & _
                  "この機能を使用するには、フォームのKeyPreviewをTrueに設定してください。" & _
                  "また、Ctrl・Shiftキーも別プロパティで設定することが可能です") _
    , Category("Extend - 動作")>
    Public Property OnClickKey() As OnClickKeys
        Get
            Return _onClickKey
        End Get
        Set(value As OnClickKeys)
            ' Only stores the value. FormKeyDown reads the field at key time, so changing one key
            ' to another takes effect at once. Going from None to a key, or back, needs
            ' AddHandlerFormKeyDown to be called again.
            _onClickKey = value
        End Set
    End Property
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '   [ OnClickCtrlKey ]
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    <Browsable(True) _
    , DefaultValue(False) _
    , Description("OnClickKeyプロパティの補助項目です。Trueに設定することでCtrlキーが押された場合にだけClickイベントを生成します。") _
    , Category("Extend - 動作")>
    Public Property OnClickCtrlKey() As Boolean
        Get
            Return _isOnClickCtrlKey
        End Get
        Set(value As Boolean)
            _isOnClickCtrlKey = value
        End Set
    End Property
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '   [ OnClickShiftKey ]
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    <Browsable(True) _
    , DefaultValue(False) _
    , Description("OnClickKeyプロパティの補助項目です。Trueに設定することでShiftキーが押された場合にだけClickイベントを生成します。") _
    , Category("Extend - 動作")>
    Public Property OnClickShiftKey() As Boolean
        Get
            Return _isOnClickShiftKey
        End Get
        Set(value As Boolean)
            _isOnClickShiftKey = value
        End Set
    End Property
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '   [ OnClickKeyWithFocus ]
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    <Browsable(True) _
    , DefaultValue(True) _
    , Description("[ OnClickKey ]プロパティを設定している場合に指定キーが押されたらフォーカスをボタンに設定する場合はTrueを設定します。") _
    , Category("Extend - 動作")>
    Public Property OnClickKeyWithFocus() As Boolean
        Get
            Return _onClickKeyWithFocus
        End Get
        Set(value As Boolean)
            _onClickKeyWithFocus = value
        End Set
    End Property
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '   [ IsExitButton ]
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    <Browsable(True) _
    , DefaultValue(False) _
    , Description("ボタンをクリックした時に画面を終了させる場合はTrueを設定してください。") _
    , Category("Extend - 動作")>
    Public Property IsExitButton() As Boolean
        Get
            Return _isExitButton
        End Get
        Set(value As Boolean)
            ' Checked before IsClearButton in OnClick, so when both are True the form closes and
            ' no clear happens.
            _isExitButton = value
        End Set
    End Property
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '   [ IsClearButton ]
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    <Browsable(True) _
    , DefaultValue(False) _
    , Description("ボタンをクリックした時に画面をクリアさせる場合はTrueを設定してください。") _
    , Category("Extend - 動作")>
    Public Property IsClearButton() As Boolean
        Get
            Return _isClearButton
        End Get
        Set(value As Boolean)
            ' A clear button never raises Click or ClickBefore; OnClick returns after the clear
            ' handling.
            _isClearButton = value
        End Set
    End Property
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '   [ ButtonInputAreaSetting ]
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    <Browsable(True) _
    , DesignerSerializationVisibility(DesignerSerializationVisibility.Content) _
    , Description("入力エリア変更時のプロパティ変更などの連携情報を設定します。" & _
                  "主な設定イメージは、対象となるパネルを設定してそのパネルが有効になった場合に" & _
                  "Textプロパティなど変更するか設定します。") _
    , Category("Extend - 動作")>
    Public ReadOnly Property InputAreaSetting() As List(Of ButtonInputAreaSetting)
        Get
            Return _InputAreaSetting
        End Get
    End Property
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '   [ ShowWaitWindow ]
    '       ボタン押下時にWaitWindowを表示する場合
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    Public Enum ShowWaitWindowList
        ''' <summary>
        ''' None runs the base click directly with no window.
        ''' </summary>
        None
        ''' <summary>
        ''' The base click runs inside OnClick while a BackgroundWorkerWaitWindow is held in
        ''' _waitWindowNewThread. Its DoWork raises ClickForWaitThreadRun.
        ''' </summary>
        DispForNewJobIsMain
        ''' <summary>
        ''' A modal WaitWindow is shown and the base click runs from its Shown handler, so Click
        ''' handlers execute while the window is up.
        ''' </summary>
        DispForMainJobIsMain
        ' Names the parts use: [True] and the others show the window driven from Click.
        Necessary = DispForNewJobIsMain
        Show = DispForNewJobIsMain
        [True] = DispForNewJobIsMain
        ''' <summary>
        ''' Aliases share values with the main members, so every Select Case here treats [True],
        ''' Show and Necessary as DispForNewJobIsMain and [False] as None.
        ''' </summary>
        [False] = None
    End Enum
    ''' <summary>
    ''' None means a plain click with no window.
    ''' </summary>
    Dim _showWaitWindow As ShowWaitWindowList = ShowWaitWindowList.None
    <Browsable(True) _
    , DefaultValue(GetType(ShowWaitWindowList), "None") _
    , Description("ボタンをクリックした時に待ち画面を表示する場合はNone以外を設定してください。") _
    , Category("Extend - 動作")>
    Public Property ShowWaitWindow() As ShowWaitWindowList
        Get
            Return _showWaitWindow
        End Get
        Set(value As ShowWaitWindowList)
            _showWaitWindow = value
        End Set
    End Property
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '   [ IsEnterKeyMoveClick ]
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    Dim _isEnterKeyMoveClick As Boolean = False
    <Browsable(True) _
    , DefaultValue(False) _
    , Description("このコントロールの直前タブオーダーの入力可能なコントロールで" & _
                  "Enterキーでエラーチェック後にＯＫとなれば自動的にClickイベントを生成する場合はTrueを設定してください。") _
    , Category("Extend - 動作")>
    Public Property IsEnterKeyMoveClick() As Boolean
        Get
            Return _isEnterKeyMoveClick
        End Get
        Set(value As Boolean)
            _isEnterKeyMoveClick = value
        End Set
    End Property
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '   [ ClickWaitAction ]
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    Public Enum ClickWaitActions
        None
        WaitCursor
    End Enum
    ''' <summary>
    ''' WaitCursor is applied to the top-level control at the start of OnClick and reset to Default
    ''' in its Finally.
    ''' </summary>
    Dim _clickWaitAction As ClickWaitActions = ClickWaitActions.None
    <Browsable(True) _
    , DefaultValue(GetType(ClickWaitActions), "None") _
    , Description("ボタンをクリックした時に行う待ち合わせ動作を設定します。" & vbCrLf & _
                  "WaitCursor：マウスポインタを砂時計に変更") _
    , Category("Extend - 表示")>
    Public Property ClickWaitAction() As ClickWaitActions
        Get
            Return _clickWaitAction
        End Get
        Set(value As ClickWaitActions)
            _clickWaitAction = value
        End Set
    End Property
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '   [ WaitWindowCancel ]
    '       ユーザ操作によるキャンセル要求状態通知プロパティ
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    <Browsable(False) _
    , DefaultValue(False)>
    Public Property WaitWindowCancel() As Boolean
        Get
            '   クリック処理中以外は状態を返さない
            If Not _isClickNow Then Return False

            ' The click check comes first, so outside a click this returns False even in None
            ' mode. During a click in None mode it throws. Example: ShowWaitWindow None with a
            ' Click handler reading this property raises System.Exception.
            Select Case _showWaitWindow
                Case ShowWaitWindowList.DispForNewJobIsMain
                    Return _waitWindowNewThread.GetCancel()
                Case ShowWaitWindowList.DispForMainJobIsMain
                    Return _waitWindowMainThread.JobCancel
                Case Else
                    Throw New System.Exception("WaitWindowCancelは、待ち画面を表示する場合しか操作できません。")
            End Select

        End Get
        Set(value As Boolean)
            '   クリック処理中以外は状態を設定しない
            If Not _isClickNow Then Exit Property

            ' Outside a click the assignment is silently dropped; during a click in None mode it
            ' throws.
            Select Case _showWaitWindow
                Case ShowWaitWindowList.DispForNewJobIsMain
                    _waitWindowNewThread.SetCancel(value)
                Case ShowWaitWindowList.DispForMainJobIsMain
                    _waitWindowMainThread.JobCancel = value
                Case Else
                    Throw New System.Exception("WaitWindowCancelは、待ち画面を表示する場合しか操作できません。")
            End Select
        End Set

    End Property
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '   [ WaitWindowMessage ]
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    <Browsable(False) _
    , DefaultValue("")>
    Public Property WaitWindowMessage() As String
        Get
            '   クリック処理中以外は状態を返さない
            If Not _isClickNow Then Return ""

            ' Returns an empty string outside a click; otherwise it reads from whichever window is
            ' active for the current mode.
            Select Case _showWaitWindow
                Case ShowWaitWindowList.DispForNewJobIsMain
                    Return _waitWindowNewThread.GetMessage()
                Case ShowWaitWindowList.DispForMainJobIsMain
                    Return _waitWindowMainThread.Message
                Case Else
                    Throw New System.Exception("WaitWindowMessageは、待ち画面を表示する場合しか操作できません。")
            End Select

        End Get
        Set(value As String)
            '   クリック処理中以外は状態を設定しない
            If Not _isClickNow Then Exit Property

            Select Case _showWaitWindow
                Case ShowWaitWindowList.DispForNewJobIsMain
                    _waitWindowNewThread.SetMessage(value)
                Case ShowWaitWindowList.DispForMainJobIsMain
                    _waitWindowMainThread.Message = value
                    ' The main-thread click body runs on the UI thread inside the Shown handler,
                    ' so paint messages are not processed. Refresh forces the new message to draw
                    ' immediately.
                    _waitWindowMainThread.Refresh()
                Case Else
                    Throw New System.Exception("WaitWindowMessageは、待ち画面を表示する場合しか操作できません。")
            End Select
        End Set
    End Property
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '   [ WaitWindowLoad ]
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub WaitWindowLoad()
        ' Valid only in DispForNewJobIsMain; any other mode throws BaseException.
        ' _waitWindowNewThread is assigned only in OnClick, so this relies on a click in progress
        ' in that mode. The owning form is passed to the window.
        Select Case ShowWaitWindow
            Case ShowWaitWindowList.DispForNewJobIsMain
                _waitWindowNewThread.ShowJobIsMainThread(MyBase.FindForm)
            Case Else
                Throw New BaseException("WaitWindowLoadメソッドは、[ ShowWaitWindow = DispForNewJobIsMain ]の場合のみ使用可能です", False)
        End Select
    End Sub
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '   [ WaitWindowClose ]
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub WaitWindowClose()
        ' The main-thread window is hidden rather than closed, because the Shown handler's Finally
        ' closes it and so ends ShowDialog. In None mode this does nothing.
        Select Case ShowWaitWindow
            Case ShowWaitWindowList.DispForNewJobIsMain
                If Not _waitWindowNewThread Is Nothing Then _waitWindowNewThread.CloseWindow()
            Case ShowWaitWindowList.DispForMainJobIsMain
                If Not _waitWindowMainThread Is Nothing Then _waitWindowMainThread.Hide()
        End Select
    End Sub
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '   [ WaitWindowHide ]
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub WaitWindowHide()
        Select Case ShowWaitWindow
            Case ShowWaitWindowList.DispForNewJobIsMain
                If Not _waitWindowNewThread Is Nothing Then _waitWindowNewThread.HideWindow()
            Case ShowWaitWindowList.DispForMainJobIsMain
                If Not _waitWindowMainThread Is Nothing Then _waitWindowMainThread.Hide()
        End Select
        ' Reactivates the owning form after hiding so focus returns to it. This runs in every
        ' mode, including None.
        Me.FindForm.Activate()
    End Sub
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '   [ WaitWindowShow ]
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub WaitWindowShow()
        Select Case ShowWaitWindow
            Case ShowWaitWindowList.DispForNewJobIsMain
                If Not _waitWindowNewThread Is Nothing Then _waitWindowNewThread.ShowWindow()
            Case ShowWaitWindowList.DispForMainJobIsMain
                If Not _waitWindowMainThread Is Nothing Then _waitWindowMainThread.Visible = True
        End Select
    End Sub
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '   [ WaitWindowSetPgBarMaximum ]
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub WaitWindowSetPgBarMaximum(max As Integer)
        ' Sets the progress bar range. In None mode, or before the window exists, the value is
        ' ignored.
        Select Case ShowWaitWindow
            Case ShowWaitWindowList.DispForNewJobIsMain
                If Not _waitWindowNewThread Is Nothing Then _waitWindowNewThread.SetPgBarMaximum(max)
            Case ShowWaitWindowList.DispForMainJobIsMain
                If Not _waitWindowMainThread Is Nothing Then _waitWindowMainThread.MyProgressBar.Maximum = max
        End Select
    End Sub
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '   [ WaitWindowSetPgBarMaximum ]
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub WaitWindowSetPgBarMaximum()
        ' Despite sharing the name of the setter above, this overload advances the bar by one
        ' step. In the main-thread branch the step stops at Maximum. Example: Maximum 10, Value 9
        ' becomes 10; a further call leaves it at 10.
        Select Case ShowWaitWindow
            Case ShowWaitWindowList.DispForNewJobIsMain
                If Not _waitWindowNewThread Is Nothing Then _waitWindowNewThread.SetPgBarNext()
            Case ShowWaitWindowList.DispForMainJobIsMain
                If Not _waitWindowMainThread Is Nothing AndAlso
                   _waitWindowMainThread.MyProgressBar.Maximum > _waitWindowMainThread.MyProgressBar.Value Then
                    _waitWindowMainThread.MyProgressBar.Value += 1
                End If
        End Select
    End Sub
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    '   [ OnClick ]
    '       イベント発生時予約したSubスレッドを発動させる
    '-----------------------------------------------------------------------------------------------------------------------------------------------
    Dim _isClickNow As Boolean = False
    ''' <summary>
    ''' Every click path ends in the Finally below, including early Exit Subs and exceptions, so
    ''' _isClickNow and the cursor are always restored.
    ''' </summary>
    Protected Overrides Sub OnClick(e As EventArgs)
        ' Blocks reentry while a click is running. For example, a key press handled during a modal
        ' wait window would otherwise start a second click body.
        If _isClickNow Then Exit Sub
        Try
            _isClickNow = True

            Select Case _clickWaitAction
                Case ClickWaitActions.WaitCursor
                    ' Uses TopLevelControl so the cursor shows over the whole window, not just the
                    ' button.
                    Me.TopLevelControl.Cursor = Cursors.WaitCursor
            End Select

            If _isExitButton Then
                ' The form closes before ClickBefore or Click can run, so exit buttons never raise
                ' either event.
                MyBase.FindForm.Close()
                Exit Sub
            End If
            If _isClearButton Then
                Dim frm As FormExBase = MyBase.FindForm
                ' The modification check applies only when the form tracks user changes and an
                ' input area is active. If that area is a modification target and
                ' MyControlUserModified returns True, the clear stops.
                If frm.UserModifiedMode <> FormExBase.UserModifiedModeList.None Then
                    Dim curIA As InputAreaPanelsSetting = frm.GetActiveInputAreaSetting
                    If Not curIA Is Nothing Then
                        If curIA.IsUserModifiedTarget AndAlso frm.MyControlUserModified(curIA.InputPanel, FormExBase.UserModifiedMsgList.ClearMsg) Then
                            Exit Sub
                        End If
                    End If
                End If

                ' Otherwise the form moves back an input area; Click handlers are not raised for
                ' clear buttons.
                frm.InputAreaMoveBack()
                Exit Sub
            End If

            Dim frm2 As FormExBase = MyBase.FindForm
            ' The args are built from the form's WaitWinSetting, the same object that InitForm
            ' applies to the main-thread window further down.
            Dim btnCliBefe As New ButtonClickBeforeEventArgs(frm2.WaitWinSetting)
            RaiseEvent ClickBefore(Me, btnCliBefe)

            Select Case _showWaitWindow
                Case ShowWaitWindowList.DispForNewJobIsMain
                    Using newThreadWindow As New BackgroundWorkerWaitWindow
                        ' Assigning the WithEvents field moves the WaitWindowDoWork subscription
                        ' to this new instance. The Using disposes it when the click ends.
                        _waitWindowNewThread = newThreadWindow
                        Try
                            ' Click handlers run here, with _waitWindowNewThread already set so
                            ' they can call WaitWindowLoad and the other WaitWindow members.
                            MyBase.OnClick(e)
                        Catch ex As Exception
                            Try
                                ' Errors from closing are swallowed so the original exception is
                                ' the one wrapped and rethrown.
                                WaitWindowClose()
                            Catch
                            End Try
                            Throw New BaseException(ex, True)
                        Finally
                            ' Runs on success and failure alike, so the owning form regains
                            ' activation after the wait window goes away.
                            MyBase.FindForm.Activate()
                        End Try
                    End Using
                    Exit Sub
                Case ShowWaitWindowList.DispForMainJobIsMain

                    Using mainThreadWindow As New WaitWindow()
                        _waitWindowMainThread = mainThreadWindow
                        frm2.WaitWinSetting.InitForm(mainThreadWindow)
                        ' Blocks until the window closes. The base click runs from the Shown
                        ' handler, which closes the window when done, and the Using then disposes
                        ' it.
                        mainThreadWindow.ShowDialog(frm2)
                    End Using
                    Exit Sub
                Case Else
                    ' None mode: a plain click with only the reentry guard and optional cursor.
                    MyBase.OnClick(e)
                    Exit Sub
            End Select

        Finally
            ' Cleared even when the click throws; otherwise the button would ignore every later
            ' click.
            _isClickNow = False
            Select Case _clickWaitAction
                Case ClickWaitActions.WaitCursor
                    ' Checked for Nothing because an exit button may have closed the form, leaving
                    ' no top-level control.
                    If Not MyBase.TopLevelControl Is Nothing Then MyBase.TopLevelControl.Cursor = Cursors.Default
            End Select

        End Try
    End Sub
    ''' <summary>
    ''' WithEvents lets the Handles clause below follow whichever instance OnClick assigns.
    ''' </summary>
    Private WithEvents _waitWindowNewThread As BackgroundWorkerWaitWindow
    Private Sub waitWindowNewThread_WaitWindowDoWork(sender As Object, e As WaitWindowDoWorkEventArgs) _
                Handles _waitWindowNewThread.WaitWindowDoWork
        Dim clickWaitEvent As New ClickForWaitThreadRunEventArgs
        ' Values a handler puts into clickWaitEvent are not read back here.
        RaiseEvent ClickForWaitThreadRun(Me, clickWaitEvent)
    End Sub

    Private WithEvents _waitWindowMainThread As WaitWindow
    ''' <summary>
    ''' Shown fires once the modal window is on screen, so the click body starts with the window
    ''' already visible.
    ''' </summary>
    Private Sub waitWindowMainThread_Shown(sender As Object, e As EventArgs) Handles _waitWindowMainThread.Shown
        Try
            ' Paints the window fully before the blocking click body takes over the UI thread.
            _waitWindowMainThread.Refresh()
            ' Click handlers receive the Shown event's args rather than the original click args.
            MyBase.OnClick(e)
        Finally
            ' Closing ends the ShowDialog call in OnClick, even when the click body throws.
            If Not _waitWindowMainThread Is Nothing Then _waitWindowMainThread.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when the button is not yet on a form, so call it after the button is parented.
    ''' AddHandler does not check for an existing subscription, so each call with a key set adds
    ''' another; RemoveHandler removes one.
    ''' </summary>
    Protected Friend Sub AddHandlerFormKeyDown()
        '   対象フォームの設定がある場合
        If Not Me.FindForm Is Nothing Then
            If OnClickKey = 0 Then
                RemoveHandler Me.FindForm.KeyDown, AddressOf FormKeyDown
            Else
                AddHandler Me.FindForm.KeyDown, AddressOf FormKeyDown
            End If
        End If

    End Sub
    ''' <summary>
    ''' Fires only when the form previews keys. Modifiers must match exactly: both Ctrl and Shift
    ''' must equal their settings and Alt must be up. Example: key F5 with Ctrl True and Shift False
    ''' clicks on Ctrl+F5, but not on F5, Ctrl+Shift+F5 or Ctrl+Alt+F5.
    ''' </summary>
    Protected Sub FormKeyDown(sender As Object, e As KeyEventArgs)
        '   フォームのKeyPreviewがTrueのとき
        If e.KeyCode = _onClickKey AndAlso
           My.Computer.Keyboard.CtrlKeyDown = _isOnClickCtrlKey AndAlso
           My.Computer.Keyboard.ShiftKeyDown = _isOnClickShiftKey AndAlso
           My.Computer.Keyboard.AltKeyDown = False Then

            ' Commits a pending grid cell edit so the edited value is in the grid before the click
            ' body reads it.
            If Not Me.FindForm.ActiveControl Is Nothing AndAlso TypeOf (Me.FindForm.ActiveControl) Is DataGridView Then CType(Me.FindForm.ActiveControl, DataGridView).EndEdit()

            ' Moving focus first lets the previously focused control run its Leave and validation
            ' events before the click.
            If OnClickKeyWithFocus Then Me.Focus()
            ' PerformClick goes through OnClick, so the reentry guard, exit and clear handling and
            ' the wait window all apply to key-triggered clicks.
            PerformClick()
        End If

    End Sub

End Class
End Namespace

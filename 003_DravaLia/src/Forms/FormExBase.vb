Imports System.IO
Imports DravaLia.Intfs
Imports DravaLia.EnumType
Imports DravaLia.Utility

Namespace Forms
    ''' <summary>
    ''' 全画面の基底フォーム。エラー表示、コントロールのクリア、入力エリア、値の保存／復元と、
    ''' Load時のコントロール連携(ファンクションキー、検索アイコン、LinkControl、変更検知)を受け持ちます。
    ''' </summary>
    Public Class FormExBase
        Inherits Form

#Region "列挙"
        Public Enum UserModifiedModeList
            None
            NotExists
        End Enum

        Public Enum UserModifiedMsgList
            ClearMsg
        End Enum

        Public Enum EscKeyActionList
            None
            CloseNoMessage
        End Enum
#End Region

#Region "フィールド"
        Private _myErrProvider As ErrorProviderExBase
        Private _sharedInfo As MyApplication.SharedInformationBase = Nothing
        Private _myErrMessage As New InputErrorMessage
        Private _inputAreaPanels As New List(Of InputAreaPanelsSetting)
        Private _activeInputArea As Integer = 0
        Private _waitWinSetting As New WaitWindowSetting
        Private _myErrorList As New List(Of KeyValuePair(Of Control, String))
#End Region

        Public Sub New()
            MyBase.New()
            _myErrProvider = New ErrorProviderExBase(Me)
        End Sub

#Region "プロパティ"
        <System.ComponentModel.Browsable(False)>
        Public ReadOnly Property MyErrProvider As ErrorProviderExBase
            Get
                Return _myErrProvider
            End Get
        End Property

        <System.ComponentModel.Browsable(False)>
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public Property SharedInfo As MyApplication.SharedInformationBase
            Get
                Return _sharedInfo
            End Get
            Set(value As MyApplication.SharedInformationBase)
                _sharedInfo = value
            End Set
        End Property

        ''' <summary>入力チェックのエラーメッセージ($param1$～$param4$は呼出し側で置換)</summary>
        <System.ComponentModel.Browsable(False)>
        Public ReadOnly Property MyErrMessage As InputErrorMessage
            Get
                Return _myErrMessage
            End Get
        End Property

        <System.ComponentModel.Browsable(False)>
        Public ReadOnly Property MyMessageBox As MessageBoxExBase
            Get
                Return New MessageBoxExBase
            End Get
        End Property

        <System.ComponentModel.Browsable(False)>
        Public ReadOnly Property MyDatabase As DataAccess.AbstractDataBaseManager
            Get
                If _sharedInfo Is Nothing Then Return Nothing
                Return _sharedInfo.MyDatabase
            End Get
        End Property

        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
        <System.ComponentModel.Category("Extend - 動作")>
        Public ReadOnly Property InputAreaPanels As List(Of InputAreaPanelsSetting)
            Get
                Return _inputAreaPanels
            End Get
        End Property

        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
        <System.ComponentModel.Category("Extend - 動作")>
        Public ReadOnly Property WaitWinSetting As WaitWindowSetting
            Get
                Return _waitWinSetting
            End Get
        End Property

        <System.ComponentModel.DefaultValue(GetType(UserModifiedModeList), "None")>
        Public Property UserModifiedMode As UserModifiedModeList = UserModifiedModeList.None

        <System.ComponentModel.DefaultValue(GetType(EscKeyActionList), "None")>
        Public Property EscKeyAction As EscKeyActionList = EscKeyActionList.None

        <System.ComponentModel.Browsable(False)>
        Public Property SuspendCheckValidate As Boolean = False

        <System.ComponentModel.DefaultValue(False)>
        Public Property ControlSearchUseCtrlKey As Boolean = False
        <System.ComponentModel.DefaultValue(False)>
        Public Property ControlSearchUseAltKey As Boolean = False
        <System.ComponentModel.DefaultValue(False)>
        Public Property ControlSearchUseShiftKey As Boolean = False
        <System.ComponentModel.DefaultValue(GetType(Keys), "F4")>
        Public Property ControlSearchKey As Keys = Keys.F4
#End Region

#Region "イベント"
        Public Event MyControlCleared(sender As Object, e As MyControlClearedEventArgs)
#End Region

#Region "Load時のコントロール連携"
        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            If Me.DesignMode Then Exit Sub

            Dim children As List(Of Control) = SharedControl.GetChildControls(Me)
            For Each ctl As Control In children
                ' F1～F12などのOnClickKey
                If TypeOf ctl Is ButtonExBase Then DirectCast(ctl, ButtonExBase).AddHandlerFormKeyDown()

                ' LinkControlのEnabled/Visible連動
                If TypeOf ctl Is ILinkControl Then
                    Dim lc As ILinkControl = DirectCast(ctl, ILinkControl)
                    AddHandler lc.EnabledAnyChanged, AddressOf LinkControl_EnabledAnyChanged
                    AddHandler lc.VisibleAnyChanged, AddressOf LinkControl_VisibleAnyChanged
                    SharedControl.LinkEnabledExcute(ctl, lc.LinkControl)
                End If

                ' LoadParentが設定されたラベルはそのコンテナへ移す
                If TypeOf ctl Is LabelExBase AndAlso DirectCast(ctl, LabelExBase).LoadParent IsNot Nothing Then
                    ctl.Parent = DirectCast(ctl, LabelExBase).LoadParent
                End If

                ' 検索アイコン付きラベルは同じコンテナ内の検索コントロールと連携
                If TypeOf ctl Is LabelExBase AndAlso DirectCast(ctl, LabelExBase).ShowSearchIcon Then
                    Dim lbl As LabelExBase = DirectCast(ctl, LabelExBase)
                    For Each sc As Control In lbl.Parent.Controls
                        If TypeOf sc Is IControlSearch AndAlso
                           DirectCast(sc, IControlSearch).ControlSearchMode <> ControlSearchModeList.None Then
                            lbl.SetSearchLinkControl(sc)
                            DirectCast(sc, IControlSearch).SearchIconClickAddHandler(lbl)
                        End If
                    Next
                End If
            Next

            If _inputAreaPanels.Count > 0 Then InputAreaMoveFirst()
            UserModifiedReset(Me)
        End Sub

        Private Sub LinkControl_EnabledAnyChanged(sender As Object, e As EventArgs)
            SharedControl.LinkEnabledExcute(DirectCast(sender, Control), DirectCast(sender, ILinkControl).LinkControl)
        End Sub

        Private Sub LinkControl_VisibleAnyChanged(sender As Object, e As EventArgs)
            SharedControl.LinkEnabledVisible(DirectCast(sender, Control), DirectCast(sender, ILinkControl).LinkControl)
        End Sub

        Private Sub UserModifiedReset(container As Control)
            For Each ctl As Control In SharedControl.GetChildControls(container)
                If TypeOf ctl Is IUserModified Then DirectCast(ctl, IUserModified).UserModifiedReset()
            Next
        End Sub

        Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
            If keyData = Keys.Escape AndAlso EscKeyAction = EscKeyActionList.CloseNoMessage Then
                Me.Close()
                Return True
            End If
            Return MyBase.ProcessDialogKey(keyData)
        End Function
#End Region

#Region "エラー処理"
        ''' <summary>
        ''' コンテナ内の入力コントロール(タブ順)とグリッドのエラーチェックを行い、エラーを収集します。
        ''' </summary>
        ''' <returns>エラーがない場合True</returns>
        Public Function MyErrorCheck(container As Control) As Boolean
            Dim result As Boolean = True
            For Each ctl As Control In SharedControl.GetTabOrderControls(container).Values
                If TypeOf ctl Is IInputError Then
                    Dim ie As IInputError = DirectCast(ctl, IInputError)
                    If ie.ErrorCheck() = False Then
                        result = False
                        _myErrorList.Add(New KeyValuePair(Of Control, String)(ctl, ErrorItemText(ctl, ie.ErrorInfo.ToString(vbCrLf))))
                    End If
                ElseIf TypeOf ctl Is DataGridViewExBase Then
                    Dim grid As DataGridViewExBase = DirectCast(ctl, DataGridViewExBase)
                    If grid.ErrorCheckAll() = False Then
                        result = False
                        _myErrorList.Add(New KeyValuePair(Of Control, String)(ctl, GridErrorText(grid)))
                    End If
                End If
            Next
            Return result
        End Function

        Private Function ErrorItemText(ctl As Control, msg As String) As String
            Dim name As String = ""
            If TypeOf ctl Is IInputControl AndAlso DirectCast(ctl, IInputControl).ControlSetting IsNot Nothing Then
                name = DirectCast(ctl, IInputControl).ControlSetting.ViewItemName
            End If
            If String.IsNullOrEmpty(name) Then Return msg
            Return "【" & name & "】" & msg
        End Function

        Private Function GridErrorText(grid As DataGridViewExBase) As String
            Dim lines As New List(Of String)
            If grid.GridErrorInfo IsNot Nothing AndAlso grid.GridErrorInfo.ErrorCount > 0 Then lines.Add(grid.GridErrorInfo.ToString(vbCrLf))
            For Each kv In grid.RowErrorInfoList
                If kv.Value.ErrorCount > 0 Then lines.Add((kv.Key.Index + 1).ToString & "行目：" & kv.Value.ToString(vbCrLf))
            Next
            For Each kv In grid.CellErrorInfoList
                If kv.Value.ErrorCount > 0 Then lines.Add((kv.Key.RowIndex + 1).ToString & "行目 " & grid.Columns(kv.Key.ColumnIndex).HeaderText & "：" & kv.Value.ToString(vbCrLf))
            Next
            Return ErrorItemText(grid, String.Join(vbCrLf, lines))
        End Function

        ''' <summary>エラーを追加します。ctlを指定した場合はエラーアイコンも表示します。</summary>
        Public Sub MyErrorAdd(msg As String, ctl As Control)
            _myErrorList.Add(New KeyValuePair(Of Control, String)(ctl, msg))
            If ctl IsNot Nothing Then _myErrProvider.SetError(ctl, msg)
        End Sub

        Public Function IsMyError() As Boolean
            Return _myErrorList.Count > 0
        End Function

        Public Sub MyErrorClear()
            _myErrorList.Clear()
            _myErrProvider.Clear()
        End Sub

        ''' <summary>収集したエラーを表示し、最初のエラーコントロールにフォーカスを移します。</summary>
        Public Sub MyErrorShow()
            If _myErrorList.Count = 0 Then Exit Sub
            Dim msgs As New List(Of String)
            For Each kv In _myErrorList
                msgs.Add(kv.Value)
            Next
            Dim first As Control = _myErrorList.Select(Function(kv) kv.Key).FirstOrDefault(Function(c) c IsNot Nothing)
            ' 表示後はリストを空にし、次回のチェックで重複しないようにする
            _myErrorList.Clear()
            MessageBoxExBase.ShowError(String.Join(vbCrLf, msgs))
            If first IsNot Nothing AndAlso first.CanFocus Then first.Focus()
        End Sub
#End Region

#Region "クリア"
        ''' <summary>
        ''' コンテナ内のクリア対象コントロールをクリアし、MyControlClearedを発生させます。
        ''' </summary>
        Public Sub MyControlClear(container As Control)
            For Each ctl As Control In SharedControl.GetChildControls(container)
                If TypeOf ctl Is IControlClear Then DirectCast(ctl, IControlClear).ControlClear()
            Next
            RaiseEvent MyControlCleared(Me, New MyControlClearedEventArgs(ControlClearMode.Normal, container))
            UserModifiedReset(container)
        End Sub

        ''' <summary>
        ''' パネル内に変更されたコントロールがあれば確認メッセージを表示します。
        ''' </summary>
        ''' <returns>処理を中止する場合True</returns>
        Public Function MyControlUserModified(panel As Control, msg As UserModifiedMsgList) As Boolean
            If UserModifiedMode = UserModifiedModeList.None Then Return False
            Dim modified As Boolean = SharedControl.GetChildControls(panel).OfType(Of IUserModified)().Any(Function(c) c.UserModified)
            If Not modified Then Return False
            Return MessageBoxExBase.ShowQues("入力内容が変更されています。" & vbCrLf & "クリアしてもよろしいですか？", True) <> DialogResult.Yes
        End Function
#End Region

#Region "入力エリア"
        Public Function GetActiveInputAreaSetting() As InputAreaPanelsSetting
            If _inputAreaPanels.Count = 0 Then Return Nothing
            Return _inputAreaPanels(_activeInputArea)
        End Function

        Public Sub InputAreaMoveFirst()
            SetActiveInputArea(0)
        End Sub

        ''' <summary>一つ前の入力エリアへ戻り、その入力エリアをクリアします。</summary>
        Public Sub InputAreaMoveBack()
            If _inputAreaPanels.Count = 0 Then
                MyControlClear(Me)
                Exit Sub
            End If
            Dim idx As Integer = Math.Max(0, _activeInputArea - 1)
            MyControlClear(_inputAreaPanels(idx).InputPanel)
            SetActiveInputArea(idx)
        End Sub

        Private Sub SetActiveInputArea(idx As Integer)
            If _inputAreaPanels.Count = 0 Then Exit Sub
            _activeInputArea = idx
            For i As Integer = 0 To _inputAreaPanels.Count - 1
                If _inputAreaPanels(i).InputPanel IsNot Nothing Then _inputAreaPanels(i).InputPanel.Enabled = (i = idx)
            Next
            Dim pnl As Control = _inputAreaPanels(idx).InputPanel
            If pnl IsNot Nothing Then
                Dim first As Control = SharedControl.GetTabOrderControls(pnl).Values.FirstOrDefault(Function(c) c.CanSelect AndAlso c.TabStop)
                If first IsNot Nothing Then first.Select()
            End If
        End Sub
#End Region

#Region "コントロール値の保存／復元"
        Private Function ControlValueKey(ctl As Control) As String
            Dim cvm As IControlValueManagement = TryCast(ctl, IControlValueManagement)
            If cvm IsNot Nothing AndAlso cvm.ControlValueAccessKey <> ControlValueAccessKeyList.UniqueKey Then
                Return cvm.ControlValueOriginalKey
            End If
            Return Me.Name & "." & ctl.Name
        End Function

        ''' <summary>保存された値を読み込みます。保存されていない場合はNothingを返します。</summary>
        Public Function ControlValueRead(ctl As Control) As String
            If _sharedInfo Is Nothing OrElse Not File.Exists(_sharedInfo.ControlValueManagementPath) Then Return Nothing
            Return SharedIO.SimpleXmlDocumentRead(_sharedInfo.ControlValueManagementPath, ControlValueKey(ctl), Nothing)
        End Function

        Public Sub ControlValueWrite(ctl As Control, value As String)
            If _sharedInfo Is Nothing Then Exit Sub
            SharedIO.SimpleXmlDocumentWrite(_sharedInfo.ControlValueManagementPath, ControlValueKey(ctl), value, True, True)
        End Sub
#End Region

    End Class

    ''' <summary>
    ''' 入力チェックのエラーメッセージ。$param1$～$param4$は呼出し側で置換されます。
    ''' </summary>
    Public Class InputErrorMessage
        Public Property ErrMsgMustInput As String = "必須入力項目です。"
        Public Property ErrMsgMustSelect As String = "必ず選択してください。"
        Public Property ErrMsgMustLineInput As String = "明細を1行以上入力してください。"
        Public Property ErrMsgUnMatchComboList As String = "一覧にない値が入力されています。"
        Public Property ErrMsgUnMatchDatabase As String = "入力された値が登録されていません。"
        Public Property ErrMsgNumberOnly As String = "数字のみ入力してください。"
        Public Property ErrMsgNumericOnly As String = "数値を入力してください。(整数部$param1$桁、小数部$param2$桁、マイナス$param3$)"
        Public Property ErrMsgNarrowCharOnly As String = "半角文字のみ入力してください。"
        Public Property ErrMsgWideCharOnly As String = "全角文字のみ入力してください。"
        Public Property ErrMsgLowerNarrowCharOnly As String = "半角小文字のみ入力してください。"
        Public Property ErrMsgUpperNarrowCharOnly As String = "半角大文字のみ入力してください。"
        Public Property ErrMsgLengthRangeS As String = "$param1$で入力してください。"
        Public Property ErrMsgLengthRangeW As String = "$param1$から$param2$で入力してください。"
        Public Property ErrMsgNoDateYYYYMMDD As String = "日付(yyyy/MM/dd)を入力してください。"
        Public Property ErrMsgNoDateYYYYMM As String = "年月(yyyy/MM)を入力してください。"
        Public Property ErrMsgNoDateYYMMDD As String = "日付(yy/MM/dd)を入力してください。"
        Public Property ErrMsgNoDateMMDD As String = "月日(MM/dd)を入力してください。"
        Public Property ErrMsgRangeS As String = "$param1$$param2$の値を入力してください。"
        Public Property ErrMsgRangeW As String = "$param1$$param2$、$param3$$param4$の値を入力してください。"
        Public Property ErrMsgColumnDupe As String = "同じ値が既に入力されています。"
        Public Property ErrMsgGridDupe As String = "$param1$が重複しています。($param2$)"
        Public Property ErrMsgFileExists As String = "指定されたファイルが見つかりません。"
        Public Property ErrMsgDirExists As String = "指定されたフォルダが見つかりません。"
        Public Property ErrMsgControlRange As String = "$param1$は$param2$以下の値を入力してください。"
    End Class

    ''' <summary>
    ''' 待ち画面(WaitWindow)の表示設定。
    ''' </summary>
    Public Class WaitWindowSetting
        <System.ComponentModel.DefaultValue("処理中")>
        Public Property Caption As String = "処理中"
        <System.ComponentModel.DefaultValue("しばらくお待ちください。")>
        Public Property Message As String = "しばらくお待ちください。"
        <System.ComponentModel.DefaultValue(GetType(ProgressBarStyle), "Blocks")>
        Public Property UseProgressBarStyle As ProgressBarStyle = ProgressBarStyle.Blocks

        Public Sub InitForm(w As WaitWindow)
            w.Text = Caption
            w.Message = Message
            w.MyProgressBar.Style = UseProgressBarStyle
        End Sub
    End Class
End Namespace

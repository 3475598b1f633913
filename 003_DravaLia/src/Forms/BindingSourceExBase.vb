' A BindingSource subclass that copies values between registered form controls and properties of
' its DataSource object, but only when asked. AddDataBindControl records which control property
' goes with which data member for each control, and attaches a framework Binding whose update
' modes are both Never. ReadValue and WriteValue then walk every registered entry and keep those
' that SharedControl.IsContainer accepts for the given container and whose direction allows the
' transfer. Each kept entry goes, by control type, to a BindValue* helper that reads or writes the
' member through SharedReflection. Controls must be registered before ReadValue or WriteValue can
' move anything for them.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports DravaLia.EnumType
Imports DravaLia.Errors
Imports DravaLia.Entities
Imports DravaLia.Validation
Imports DravaLia.Utility

Namespace Forms

    ''' <summary>
    ''' Class Binding用のBindingSource
    ''' </summary>
    <ToolboxBitmap(GetType(BindingSource))>
    Public Class BindingSourceExBase
        Inherits BindingSource

        ''' <summary>
        ''' Registered bindings keyed by the control object. One control may hold several entries,
        ''' and registering the same control and member twice adds a second entry, so both are
        ''' processed on every transfer.
        ''' </summary>
        Private _bindInfo As New Dictionary(Of Object, List(Of BindControlInfo))

#Region "init method"

        ''' <summary>
        ''' The constructors only forward to BindingSource, so _bindInfo starts empty whichever one
        ''' is used.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(dataSource As Object, dataMember As String)
            MyBase.New(dataSource, dataMember)
        End Sub

        Public Sub New(container As ComponentModel.IContainer)
            MyBase.New(container)
        End Sub

#End Region

#Region "public method"

        ''' <summary>
        ''' Class Bindingに設定
        ''' </summary>
        Public Sub AddDataBindControl(ctrl As Control, dataMember As String)
            ' Registers the control for both directions, so it takes part in ReadValue as well as
            ' WriteValue.
            Me.AddDataBindControl(ctrl, dataMember, BindControlInfo.BindActionList.Both)
        End Sub
        ''' <summary>
        ''' Class Bindingに設定
        ''' </summary>
        Public Sub AddDataBindControl(ctrl As Control, dataMember As String, bindAction As BindControlInfo.BindActionList)
            ' Every entry made here is a ClassBind, so BindValue always sends it to the
            ' type-specific helpers rather than to the framework Binding's own ReadValue and
            ' WriteValue.
            Dim newbind As New BindControlInfo
            newbind.BindType = BindControlInfo.BindTypeList.ClassBind
            newbind.BindAction = bindAction
            newbind.BindControl = ctrl

            'プロパティ名の取得
            newbind.MemberName = dataMember
            ' Chooses the control property the framework Binding is attached to. The type tests
            ' run in order, so a control deriving from two of these bases gets the first match.
            If TypeOf ctrl Is TextBoxExBase Then
                newbind.PropertyName = "Text"
            ElseIf TypeOf ctrl Is ComboBoxExBase Then
                newbind.PropertyName = "SelectedValue"
            ElseIf TypeOf ctrl Is LabelExBase Then
                newbind.PropertyName = "Text"
            ElseIf TypeOf ctrl Is RadioButtonExBase Then
                newbind.PropertyName = "Checked"
            ElseIf TypeOf ctrl Is CheckBoxExBase Then
                newbind.PropertyName = "Checked"
            ElseIf TypeOf ctrl Is DateTimePickerExBase Then
                newbind.PropertyName = "Text"
            ElseIf TypeOf ctrl Is ListBoxExBase Then
                newbind.PropertyName = "SelectedValue"

                'SelectionMode値チェック
                Dim lst As ListBoxExBase = DirectCast(ctrl, ListBoxExBase)

                ' A list box in any other mode only shows a warning. Registration still goes ahead
                ' with SelectedValue.
                If lst.SelectionMode <> SelectionMode.One Then
                    MessageBox.Show("現在、[ SelectionMode = SelectionMode.One ]以外のバインドは対応していません", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            ElseIf TypeOf ctrl Is DateControlExBase Then
                newbind.PropertyName = "Value"
            Else
                ' An unsupported control throws before anything is added to the control's bindings
                ' or to _bindInfo, so a failed call leaves no partial registration.
                Throw New Exception("バインド未対応のコントロールが指定されました" & " → " & ctrl.Name)
            End If

            If newbind.BindType = BindControlInfo.BindTypeList.ClassBind Then
                Dim iniV As Boolean = False
                ' A hidden control is shown for the duration of DataBindings.Add and hidden again
                ' afterwards, so its Visible state ends as it started.
                If Not ctrl.Visible Then
                    iniV = True
                    ctrl.Visible = True
                End If

                ' Both update modes are Never, so the framework binding never copies values
                ' itself. Values move only through ReadValue and WriteValue below. The control
                ' side is set to Never before Add, which would otherwise push the value at once.
                newbind.SysBinding = New Binding(newbind.PropertyName, Me, dataMember, False,
                                                 DataSourceUpdateMode.Never) With {.ControlUpdateMode = ControlUpdateMode.Never}
                ctrl.DataBindings.Add(newbind.SysBinding)
                If iniV Then
                    ctrl.Visible = False
                End If
            End If

            '内部変数登録
            If Not Me._bindInfo.ContainsKey(ctrl) Then
                ' Creates the control's entry list on first registration only. Later calls for the
                ' same control append to the existing list.
                Me._bindInfo.Add(ctrl, New List(Of BindControlInfo))
            End If

            Me._bindInfo(ctrl).Add(newbind)

        End Sub

        ''' <summary>
        ''' 指定されたコンテナ内のBindContorlにデータ情報を設定
        ''' </summary>
        Public Sub ReadValue(grp As Control)
            ' Copies DataSource members into the registered controls found inside grp. Entries
            ' marked EntityWriteOnly are skipped.
            Me.BindValue(grp, True)
        End Sub

        ''' <summary>
        ''' 指定されたコンテナ内のBindContorlからデータ情報を取得
        ''' </summary>
        Public Sub WriteValue(grp As Control)
            ' Copies values from the registered controls found inside grp back into DataSource
            ' members. Entries marked EntityReadOnly are skipped.
            Me.BindValue(grp, False)
        End Sub

        ''' <summary>
        ''' 指定されたコンテナ内のBindContorlからデータ情報を設定、取得
        ''' </summary>
        Private Sub BindValue(grp As Control, isRead As Boolean)


            ' Entries are visited in dictionary order, then in registration order within each
            ' control. A single call can therefore write the same member more than once, and the
            ' last entry visited wins.
            For Each bindList As List(Of BindControlInfo) In Me._bindInfo.Values
                For Each binde As BindControlInfo In bindList
                    '対象コンテナに存在するか
                    '要素にバインドされているか
                    '読込、保存だけの設定ではないか
                    If Not SharedControl.IsContainer(binde.BindControl, grp) Then
                        Continue For
                    End If

                    ' Entries that SharedControl.IsContainer rejects for grp have already been
                    ' skipped. Direction filtering follows: Both passes in either direction,
                    ' EntityWriteOnly passes only on write and EntityReadOnly only on read.
                    If isRead Then
                        If binde.BindAction = BindControlInfo.BindActionList.EntityWriteOnly Then
                            Continue For
                        End If
                    Else
                        If binde.BindAction = BindControlInfo.BindActionList.EntityReadOnly Then
                            Continue For
                        End If
                    End If

                    ' DotNetBind entries use the framework Binding's own transfer. ClassBind
                    ' entries go to the helper for their control type, tested in the same order as
                    ' in AddDataBindControl.
                    Select Case binde.BindType
                        Case BindControlInfo.BindTypeList.DotNetBind
                            If isRead Then
                                binde.SysBinding.ReadValue()
                            Else
                                binde.SysBinding.WriteValue()
                            End If
                        Case BindControlInfo.BindTypeList.ClassBind
                            '特定コントロールの場合
                            If TypeOf binde.BindControl Is TextBoxExBase Then
                                BindValueText(isRead, binde)
                            ElseIf TypeOf binde.BindControl Is ComboBoxExBase Then
                                BindValueCombo(isRead, binde)
                            ElseIf TypeOf binde.BindControl Is LabelExBase Then
                                BindValueLabel(isRead, binde)
                            ElseIf TypeOf binde.BindControl Is RadioButtonExBase Then
                                BindValueRadioControl(isRead, binde)
                            ElseIf TypeOf binde.BindControl Is CheckBoxExBase Then
                                BindValueCheckBoxControl(isRead, binde)
                            ElseIf TypeOf binde.BindControl Is DateTimePickerExBase Then
                                BindValueDateTimePickerControl(isRead, binde)
                            ElseIf TypeOf binde.BindControl Is ListBoxExBase Then
                                BindValueListBox(isRead, binde)
                            ElseIf TypeOf binde.BindControl Is DateControlExBase Then
                                BindValueDateControl(isRead, binde)
                            Else
                                ' A ClassBind entry whose control matches none of the known types
                                ' is passed over silently rather than raising an error.
                                Continue For
                            End If
                        Case Else
                            Continue For
                    End Select

                Next
            Next

        End Sub

        '<summary>
        'テキスト情報　バインド処理
        ' </summary>
        Private Sub BindValueText(isRead As Boolean, info As BindControlInfo)

            'プロパティよりインスタンスの値を取得
            Dim buf As String = DirectCast(SharedReflection.GetProperty(DataSource, info.MemberName), String)

            '変換　テキストボックスの場合
            Dim ctrl As TextBoxExBase = DirectCast(info.BindControl, TextBoxExBase)
            ' The member is read from the DataSource object even on write, and DirectCast requires
            ' it to hold a String or Nothing, otherwise InvalidCastException is thrown.
            If isRead Then
                ctrl.Text = buf
            Else
                SharedReflection.SetProperty(DataSource, info.MemberName, ctrl.Text)
            End If

        End Sub

        ''' <summary>
        'ラベル情報　バインド処理
        ''' </summary>
        Private Sub BindValueLabel(isRead As Boolean, info As BindControlInfo)

            ' Same String rule as the text box: the member must hold a String or Nothing, even
            ' when only writing back the label's Text.
            Dim buf As String = DirectCast(SharedReflection.GetProperty(DataSource, info.MemberName), String)

            Dim ctrl As LabelExBase = DirectCast(info.BindControl, LabelExBase)
            If isRead Then
                ctrl.Text = buf
            Else
                SharedReflection.SetProperty(DataSource, info.MemberName, ctrl.Text)
            End If

        End Sub

        '<summary>
        'コンボボックス情報　バインド処理
        ' </summary>
        Private Sub BindValueCombo(isRead As Boolean, info As BindControlInfo)


            '   プロパティよりインスタンスの値を取得
            Dim buf As Object = SharedReflection.GetProperty(DataSource, info.MemberName)

            'DropDownListの場合
            Dim ctrl As ComboBoxExBase = DirectCast(info.BindControl, ComboBoxExBase)
            ' The member value is fetched as Object, so any type may come back. Only the
            ' DropDownList path compares it against the combo's values.
            If isRead Then

                ' For an editable combo, a String value becomes the Text. Nothing or any
                ' non-String value, for example an Integer 5, clears the Text to "".
                If ctrl.DropDownStyle <> ComboBoxStyle.DropDownList Then
                    'テキスト入力の場合
                    If buf IsNot Nothing AndAlso TypeOf buf Is String Then
                        ctrl.Text = DirectCast(buf, String)
                    Else
                        ctrl.Text = ""
                    End If

                Else
                    'テキスト入力でない場合

                    'バインドデータにコンボのデータが存在するか
                    Dim isExists As Boolean = ctrl.IsValueMember(buf)
                    ' IsValueMember decides whether buf can be selected. If it can, SelectedValue
                    ' selects the matching item.
                    If isExists Then
                        ctrl.SelectedValue = buf

                    Else
                        'DropDownListではない場合
                        If (ctrl.DropDownStyle <> ComboBoxStyle.DropDownList) Then

                            ctrl.Text = CStr(buf)
                        End If

                        '追加
                        '要素未選択（なにも選択していない)の状態
                        'SelectedIndex = -1 (SelectedValue = Null）
                        If (ctrl.SelectedIndex <> -1) Then
                            ' When buf is not among the combo's values, for example "03" with
                            ' items "01" and "02", the selection is cleared to index -1 so no
                            ' earlier choice is left showing.
                            ctrl.SelectedIndex = -1
                        End If

                    End If

                End If
            Else
                ' Write-back mirrors the read side: editable combos send their Text, and
                ' DropDownList combos send SelectedValue.
                If (ctrl.DropDownStyle <> ComboBoxStyle.DropDownList) Then
                    'テキスト入力の場合
                    SharedReflection.SetProperty(DataSource, info.MemberName, ctrl.Text)
                Else
                    'コンボデータがNullの場合
                    If ctrl.SelectedValue Is Nothing Then
                        ' With nothing selected the member receives an empty String, so reading it
                        ' back selects nothing unless "" is itself one of the combo's values.
                        SharedReflection.SetProperty(DataSource, info.MemberName, "")
                    Else
                        SharedReflection.SetProperty(DataSource, info.MemberName, ctrl.SelectedValue)
                    End If
                End If
            End If

        End Sub
        ''' <summary>
        'ラジオコントロール情報　バインド処理
        ''' </summary>
        Private Sub BindValueRadioControl(isRead As Boolean, info As BindControlInfo)

            'RadioButtonの場合
            Dim ctrl As RadioButtonExBase = DirectCast(info.BindControl, RadioButtonExBase)

            ' Any bindMode other than the two handled cases moves no value in either direction.
            Select Case ctrl.bindMode
                Case RadioButtonExBase.BindModeList.SingleBind
                    If isRead Then
                        Dim buf As Boolean = DirectCast(SharedReflection.GetProperty(DataSource, info.MemberName), Boolean)
                        ctrl.Checked = buf
                    Else
                        SharedReflection.SetProperty(DataSource, info.MemberName, ctrl.Checked)
                    End If
                ' In GroupKeyBind mode several radio buttons share one String member, and each
                ' button carries its own BindKey.
                Case RadioButtonExBase.BindModeList.GroupKeyBind
                    If isRead Then
                        Dim buf As String = DirectCast(SharedReflection.GetProperty(DataSource, info.MemberName), String)

                        ' With buttons keyed "A", "B" and "C" and a member value of "B", only the
                        ' "B" button ends up checked. A value matching no key leaves all of them
                        ' unchecked.
                        If ctrl.BindKey = buf Then
                            ctrl.Checked = True
                        Else
                            ctrl.Checked = False
                        End If

                    Else
                        ' Only the checked button writes its key. Unchecked buttons leave the
                        ' member alone, so if none is checked the member keeps its previous value.
                        If ctrl.Checked Then
                            SharedReflection.SetProperty(DataSource, info.MemberName, ctrl.BindKey)
                        End If
                    End If
            End Select

        End Sub

        ''' <summary>
        ' チェックボックスコントロール情報　バインド処理
        ''' </summary>
        Private Sub BindValueCheckBoxControl(isRead As Boolean, info As BindControlInfo)

            'CheckBoxの場合
            Dim ctrl As CheckBoxExBase = DirectCast(info.BindControl, CheckBoxExBase)
            ' The member must hold a Boolean. The checkbox's Checked value is copied as is in both
            ' directions.
            If isRead Then
                '   プロパティよりインスタンスの値を取得
                Dim buf As Boolean = DirectCast(SharedReflection.GetProperty(DataSource, info.MemberName), Boolean)
                ctrl.Checked = buf
            Else
                SharedReflection.SetProperty(DataSource, info.MemberName, ctrl.Checked)
            End If

        End Sub

        '<summary>
        ' 日付コントロール情報　バインド処理
        ' </summary>
        Private Sub BindValueDateTimePickerControl(isRead As Boolean, info As BindControlInfo)

            'プロパティよりインスタンスの値を取得
            Dim buf As String = DirectCast(SharedReflection.GetProperty(DataSource, info.MemberName), String)

            ' The picker exchanges its Text with a String member. The member is read even on
            ' write, so it must hold a String or Nothing.
            Dim ctrl As DateTimePickerExBase = DirectCast(info.BindControl, DateTimePickerExBase)
            If isRead Then
                ctrl.Text = buf
            Else
                SharedReflection.SetProperty(DataSource, info.MemberName, ctrl.Text)
            End If

        End Sub

        ''' <summary>
        ' リストボックス情報　バインド処理
        ''' </summary>
        Private Sub BindValueListBox(isRead As Boolean, info As BindControlInfo)

            '   プロパティよりインスタンスの値を取得
            Dim buf As Object = SharedReflection.GetProperty(DataSource, info.MemberName)

            Dim ctrl As ListBoxExBase = DirectCast(info.BindControl, ListBoxExBase)
            If isRead Then
                ' The selection is cleared first, so a value that IsValueMember rejects leaves
                ' nothing selected rather than keeping the previous selection.
                ctrl.ClearSelected()

                'バインドデータにリストのデータが存在するか
                If ctrl.IsValueMember(buf) Then
                    ctrl.SelectedValue = buf
                End If
            Else
                ' Whatever SelectedValue returns is written back as is, including when no item is
                ' selected.
                SharedReflection.SetProperty(DataSource, info.MemberName, ctrl.SelectedValue)
            End If

        End Sub

        ''' <summary>
        '日付入力コントロール情報　バインド処理
        ''' </summary>
        Private Sub BindValueDateControl(isRead As Boolean, info As BindControlInfo)

            'プロパティよりインスタンスの値を取得
            Dim buf As String = DirectCast(SharedReflection.GetProperty(DataSource, info.MemberName), String)

            ' The member is exchanged with the control's Value as a String. It is read even on
            ' write, so it must hold a String or Nothing.
            Dim ctrl As DateControlExBase = DirectCast(info.BindControl, DateControlExBase)
            If isRead Then
                ctrl.Value = buf
            Else
                SharedReflection.SetProperty(DataSource, info.MemberName, ctrl.Value)
            End If

        End Sub

#End Region
    End Class

End Namespace

Imports DravaLia.Intfs

Namespace Forms
    ''' <summary>
    ''' クリア(IsControlClear/ClearValue)とバインド(BindMode/BindKey)に対応したRadioButton。
    ''' </summary>
    <ToolboxBitmap(GetType(RadioButton))>
    Public Class RadioButtonExBase
        Inherits RadioButton
        Implements IControlClear

        ''' <summary>SingleBind: Checkedをそのままバインド、GroupKeyBind: チェックされたボタンのBindKeyをバインド</summary>
        Public Enum BindModeList
            SingleBind
            GroupKeyBind
        End Enum

        Public Event ControlClearing(sender As Object, e As ControlClearingEventArgs) Implements IControlClear.ControlClearing
        Public Event ControlCleared(sender As Object, e As ControlClearedEventArgs) Implements IControlClear.ControlCleared

        Private ReadOnly _controlSetting As New InputControlSetting

        <System.ComponentModel.DefaultValue(GetType(BindModeList), "SingleBind"), System.ComponentModel.Category("Extend - バインド")>
        Public Property BindMode As BindModeList = BindModeList.SingleBind

        <System.ComponentModel.DefaultValue(""), System.ComponentModel.Category("Extend - バインド")>
        Public Property BindKey As String = ""

        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
        Public ReadOnly Property ControlSetting As InputControlSetting
            Get
                Return _controlSetting
            End Get
        End Property

        <System.ComponentModel.DefaultValue(False), System.ComponentModel.Category("Extend - 初期化")>
        Public Property IsControlClear As Boolean = False Implements IControlClear.IsControlClear

        ''' <summary>クリア時に設定するCheckedの値</summary>
        <System.ComponentModel.DefaultValue(False), System.ComponentModel.Category("Extend - 初期化")>
        Public Property ClearValue As Boolean = False

        Public Sub ControlClear() Implements IControlClear.ControlClear
            Dim cc As New ControlClearingEventArgs()
            RaiseEvent ControlClearing(Me, cc)
            If cc.Cancel Then Exit Sub
            If IsControlClear Then Me.Checked = ClearValue
            RaiseEvent ControlCleared(Me, New ControlClearedEventArgs())
        End Sub
    End Class
End Namespace

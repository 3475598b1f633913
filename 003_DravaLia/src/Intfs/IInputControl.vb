Imports DravaLia.Forms

Namespace Intfs
    ''' <summary>
    ''' 入力コントロール共通の設定と Enter キー動作
    ''' </summary>
    Public Interface IInputControl
        Delegate Sub KeyPressEnterEventHandler(sender As Object, e As KeyPressEnterEventArgs)

        Event KeyPressEnter As KeyPressEnterEventHandler

        ReadOnly Property ControlSetting As InputControlSetting
        Property IsErrorCheckValidate As Boolean
        Property IsControlTabKey As Boolean
    End Interface
End Namespace

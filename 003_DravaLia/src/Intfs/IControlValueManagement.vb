Imports DravaLia.EnumType

Namespace Intfs
    ''' <summary>
    ''' 入力値の保存／復元を行うコントロール
    ''' </summary>
    Public Interface IControlValueManagement
        Property IsControlValueManagement As Boolean
        Property ControlValueAccessKey As ControlValueAccessKeyList
        Property ControlValueOriginalKey As String

        Sub ControlValueRead()
        Sub ControlValueWrite()
    End Interface
End Namespace

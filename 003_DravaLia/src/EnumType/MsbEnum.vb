Namespace EnumType
    ''' <summary>
    ''' カスタムメッセージボックスに表示するボタンの組み合わせ
    ''' </summary>
    Public Enum MsbButtons
        OK
        OKCancel
        AbortRetryIgnore
        YesNoCancel
        YesNo
        RetryCancel
    End Enum

    ''' <summary>
    ''' カスタムメッセージボックスの既定のボタン（左から何番目か）
    ''' </summary>
    Public Enum MsbDefaultButton
        Button1
        Button2
        Button3
        Button4
        Button5
    End Enum

    ''' <summary>
    ''' カスタムメッセージボックスの結果。Button1～Button5 は意味を持たないボタンの位置です。
    ''' </summary>
    Public Enum MsbResult
        None
        OK
        Cancel
        Abort
        Retry
        Ignore
        Yes
        No
        Button1
        Button2
        Button3
        Button4
        Button5
    End Enum
End Namespace

Namespace EnumType

#Region "Enum クラス"

    ''' <summary>
    ''' エラーレベル（０：エラー １：警告 ２：通知）
    ''' </summary>
    Public Enum ErrLevelEnum
        ''' <summary>エラーレベル：エラー</summary>
        ERR = 0
        ''' <summary>エラーレベル：警告</summary>
        WARN = 1
        ''' <summary>エラーレベル：通知</summary>
        NOTICE = 2
    End Enum

#End Region

End Namespace

Namespace EnumType


    ''' <summary>
    ''' Kept in an import error entry's ErrorType; the values are ten apart.
    ''' </summary>
    Public Enum ErrorTypeList
        Field = 0       'フィールドエラー
        Row = 10        '行エラー
        Table = 20      'テーブルエラー
    End Enum

End Namespace

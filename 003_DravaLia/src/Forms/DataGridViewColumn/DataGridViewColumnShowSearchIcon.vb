Namespace Forms.DataGridViewColumn
    ''' <summary>
    ''' 列ヘッダーの検索アイコン表示。Default: ControlSearchModeが設定されている場合に表示、Show: 常に表示、Hide: 表示しない。
    ''' </summary>
    Public Enum DataGridViewColumnShowSearchIcon
        [Default]
        Show
        Hide
    End Enum
End Namespace

Namespace EnumType

    ''' <summary>
    ''' None is 0, so a default-initialised value reads as no error. The others number 1 to 12 in
    ''' declaration order, so add new members at the end to keep existing values.
    ''' </summary>
    Public Enum YPackReadErrorList As Integer
        ''' <summary> エラーなし(アーカイバ関連) </summary>
        None = 0
        ''' <summary> アーカイバが見つからない </summary>
        ArchiverNotFound
        ''' <summary> アーカイバファイルが見つからない </summary>
        FileNotFound
        ''' <summary> インポートディレクトリが存在しない </summary>
        ExportDirNotFound
        ''' <summary> アーカイバエラー(解凍失敗) </summary>
        ArchiverError
        ''' <summary> 解凍できない中身 </summary>
        ArchiveFileUnMatch
        ''' <summary> インポートファイルが空 </summary>
        ImportFileEmpty
        ''' <summary> 規定文字数と異なる </summary>
        LengthUnMatch
        ''' <summary> 半角スペース以外の全角を含んでいる </summary>
        IncludedWideChar
        ''' <summary> 必須項目が未指定(半角スペース含む) </summary>
        ItemEmpty
        ''' <summary> ８桁数値でない(0=空) </summary>
        ItemEightNumber
        ''' <summary> ユーザキャンセル </summary>
        UserCancel
        ''' <summary> ファイル名重複 </summary>
        ArchiveSameFile
    End Enum

End Namespace

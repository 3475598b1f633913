Namespace EnumType
    ''' <summary>
    ''' コントロールクリアの種類
    ''' </summary>
    Public Enum ControlClearMode
        Normal
    End Enum

    ''' <summary>
    ''' コントロールの検索動作モード
    ''' </summary>
    Public Enum ControlSearchModeList
        None
        UserSearch
        EasySearch
        CalendarSearch
        OpenFileSearchForCsv
        OpenFileSearchForTxt
        OpenFileSearchForAll
        OpenFileSearchForOrg
        SaveFileSearchForCsv
        SaveFileSearchForTxt
        SaveFileSearchForAll
        SaveFileSearchForOrg
        FolderBrowserSearchForRaed
        FolderBrowserSearchForWrite
        FolderBrowserSearchForOrg
    End Enum

    ''' <summary>
    ''' コントロール値の保存／復元に使うキーの種類
    ''' </summary>
    ''' <remarks>UniqueKey：フォーム名とコントロール名　OriginalKey：ControlValueOriginalKey の文字列</remarks>
    Public Enum ControlValueAccessKeyList
        UniqueKey
        OriginalKey
    End Enum

    ''' <summary>
    ''' 自動エラーチェックの実行モード
    ''' </summary>
    ''' <remarks>
    ''' The value 0 means "do not check"; the controls spell it in several ways, all of which are
    ''' the same value. UserCallOnly checks only when the program calls ErrorCheck.
    ''' </remarks>
    Public Enum ControlErrorCheckMode
        None = 0
        NonCheck = None
        DoNotCheck = None
        NotExcuteErrorCheck = None
        NoCheck = None
        [Stop] = None
        AllCheck = 1
        UserCallOnly = 2
    End Enum
End Namespace

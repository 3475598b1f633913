Namespace EnumType
    ''' <summary>
    ''' 質問メッセージ。各メンバー名は Consts.MsgConsQuestion の同名の定数を指します（SharedMsg が名前で参照）。
    ''' </summary>
    Public Enum MsgEnumQuestion
        Excute
        DataAddNew
        DataUpdate
        DataDelete
        Print
        FileWrite
        DoYouWantToUpdate
        setUp
        Starting
        MSGW071Q
    End Enum

    ''' <summary>
    ''' 情報メッセージ。各メンバー名は Consts.MsgConsInformation の同名の定数を指します。
    ''' </summary>
    Public Enum MsgEnumInformation
        PrintComp
        ExcuteComp
        Success
    End Enum

    ''' <summary>
    ''' 警告メッセージ。各メンバー名は Consts.MsgConsWarning の同名の定数を指します。
    ''' </summary>
    Public Enum MsgEnumWarning
        FileOverWrite
    End Enum

    ''' <summary>
    ''' エラーメッセージ。各メンバー名は Consts.MsgConsError の同名の定数を指します。
    ''' </summary>
    Public Enum MsgEnumError
        NotFoundData
        NotFoundReadFileData
    End Enum
End Namespace

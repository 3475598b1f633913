Namespace EnumType


    ''' <summary>
    ''' Severity kept in an import error entry's ErrorLevel; values run 0–2.
    ''' </summary>
    Public Enum ErrLevelEnum
        ERR = 0
        WARN = 1
        NOTICE = 2
    End Enum

End Namespace

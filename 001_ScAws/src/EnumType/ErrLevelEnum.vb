' Three error severity levels; ERR is zero, then WARN, NOTICE.
Namespace EnumType

Public Enum ErrLevelEnum
    ERR
    WARN
    NOTICE
End Enum
End Namespace

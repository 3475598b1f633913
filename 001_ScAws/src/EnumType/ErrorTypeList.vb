' Scopes an error applies to, numbered in steps of ten.
Namespace EnumType

Public Enum ErrorTypeList
    Field = 0
    Row = 10
    Table = 20
End Enum
End Namespace

Namespace EnumType
    ''' <summary>
    ''' SQL実行モード
    ''' </summary>
    ''' <remarks>
    ''' MODE_SINGLE_SQL binds single values (SqlBindInfo), MODE_BIND_ARRAY_SQL binds arrays
    ''' (SqlBindArrayInfo). The other names are the ones the programs write; each of them runs a
    ''' single statement with single-value binds, so it is the same value as MODE_SINGLE_SQL.
    ''' </remarks>
    Public Enum DbExecuteMode
        MODE_SINGLE_SQL = 0
        MODE_BIND_ARRAY_SQL = 1
        Normal = MODE_SINGLE_SQL
        Reader = MODE_SINGLE_SQL
        Update = MODE_SINGLE_SQL
        Transaction = MODE_SINGLE_SQL
        Regular = MODE_SINGLE_SQL
        [System] = MODE_SINGLE_SQL
        SystemRegistration = MODE_SINGLE_SQL
        Bind = MODE_SINGLE_SQL
    End Enum
End Namespace

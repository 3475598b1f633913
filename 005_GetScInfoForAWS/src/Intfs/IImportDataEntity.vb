Namespace Intfs
    ''' <summary>
    ''' The constraints tie a row to its error entries: the error type needs a parameterless
    ''' constructor and must share the row's field enum.
    ''' </summary>
    Public Interface IImportDataEntity(Of TErrorEnt As {IImportErrorInfoEntity(Of itemEnum), New}, itemEnum As Structure)
        Property ReadRowNo As Integer
        Property IsSkipedRow As Boolean
        Property IsErrorRow As Boolean
        Property IsWarnRow As Boolean
        Property IsNoticeRow As Boolean
        Property IsModifiedRow As Boolean
        Property ErrorInfoList As List(Of TErrorEnt)
    End Interface

End Namespace

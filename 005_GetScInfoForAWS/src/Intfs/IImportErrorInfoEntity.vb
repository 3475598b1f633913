Imports GetScInfoForAWS.EnumType

Namespace Intfs
    Public Interface IImportErrorInfoEntity(Of itemEnum As Structure)

        Property ReadRowNo As Integer
        Property MeisaiSeq As Decimal
        Property ErrorType As ErrorTypeList
        ''' <summary>
        ''' ErrorField is typed by the enum argument, which the constraint limits to value types.
        ''' </summary>
        Property ErrorField As itemEnum
        Property ErrorLevel As ErrLevelEnum
        Property ErrorNaiyo As String
        Property IsModified As Boolean
    End Interface
End Namespace

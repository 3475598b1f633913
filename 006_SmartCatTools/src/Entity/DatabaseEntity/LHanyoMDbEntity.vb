' Supplies the parameters for an easy-search window call on this entity through
' IEasySearchWindowParamsReader. Each call returns a fresh object with no search items and
' "MHanyoMUpdSeq" as the default result member.
Imports SmartCatTools.Entity.DatabaseEntityBase
Imports DravaLia.Forms
Imports DravaLia.Intfs

Namespace Entity.DatabaseEntity

    ''' <summary>
    ''' 汎用マスタ
    ''' </summary>
    Public Class LHanyoMDbEntity
        Inherits SmartCatTools.Entity.DatabaseEntityBase.LHanyoMDbEntityBase

        Implements IEasySearchWindowParamsReader

        Function ReadEasySearchWindowParams() As EasySearchWindowCallParams Implements IEasySearchWindowParamsReader.ReadEasySearchWindowParams
            Dim searchItems As New List(Of EasySearchWindowParamItems)
            Dim windowCallParams As New EasySearchWindowCallParams With {
                .DefaultResultMember = "MHanyoMUpdSeq"
            }
            ' The list handed over here was just created and holds no items.
            windowCallParams.SetSearchItems(searchItems)
            Return windowCallParams
        End Function

    End Class


End Namespace

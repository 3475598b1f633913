' Builds the parameters this entity hands to an easy-search window: a new call-parameter object
' whose default result member is HanyoCode, given a search-item list that is created here and
' passed on with no items added.
Imports DravaLia.Forms

Namespace Entity.DatabaseEntity
Public Class MHanyoMDbEntity
    Inherits GetScInfoForAWS.Entity.DatabaseEntityBase.MHanyoMDbEntityBase
    Implements DravaLia.Intfs.IEasySearchWindowParamsReader
    Public Function ReadEasySearchWindowParams() As EasySearchWindowCallParams Implements DravaLia.Intfs.IEasySearchWindowParamsReader.ReadEasySearchWindowParams
        Dim searchItems = New List(Of EasySearchWindowParamItems)()
        Dim searchParams = New EasySearchWindowCallParams() With {
    .DefaultResultMember = "HanyoCode"
}
        searchParams.SetSearchItems(searchItems)
        Return searchParams
    End Function
End Class
End Namespace

Namespace Intfs
    ''' <summary>
    ''' 空行削除の判定を行うグリッド列
    ''' </summary>
    Public Interface IDeleteEmptyRows
        ''' <summary>値が空とみなせる場合 True</summary>
        Function IsEmptyValue(value As Object) As Boolean
    End Interface
End Namespace

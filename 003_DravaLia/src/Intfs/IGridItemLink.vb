Namespace Intfs
    ''' <summary>
    ''' 他の列と値を連動させるグリッド列
    ''' </summary>
    Public Interface IGridItemLink
        ReadOnly Property IsAutoLink As Boolean
        ReadOnly Property IsMustLinkExcute As Boolean
    End Interface
End Namespace

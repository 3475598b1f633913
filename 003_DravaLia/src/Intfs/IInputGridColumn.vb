Namespace Intfs
    ''' <summary>
    ''' 入力用のグリッド列
    ''' </summary>
    Public Interface IInputGridColumn
        ''' <summary>Enter／Tab キーによるセル移動でフォーカスを受け取る場合 True</summary>
        ReadOnly Property CellTabStop As Boolean
    End Interface
End Namespace

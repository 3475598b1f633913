Namespace Consts.Db
''' <summary>
''' Master data is either shared across terminals ("0") or held per terminal ("1").
''' </summary>
Public Class KobetsuMasterKanriType
    ''' <summary>
    ''' 『A』端末に統合していたマスタ, それを引き継いだ端末用
    ''' </summary>
    Public Const SHARE As String = "0"
    ''' <summary>
    ''' 『A-1』端末事に個別に持っているマスタ
    ''' </summary>
    Public Const EACH_ONE As String = "1"
End Class
End Namespace

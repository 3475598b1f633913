' String codes "1" to "3" for an update's target: database, A path or D path.
Namespace Consts.Status
Public Class UpdateKubun

    ''' <summary>DB</summary>
    Public Const DB As String = "1"

    ''' <summary>Aパス</summary>
    Public Const Apath As String = "2"

    ''' <summary>Dパス</summary>
    Public Const Dpath As String = "3"

End Class
End Namespace

' String codes "0", "1" and "2" tag a master change as add, update or delete.
Namespace Consts.Db
Public Class MstUpdKbn
    ''' <summary>追加</summary>
    Public Const ADD As String = "0"
    ''' <summary>更新</summary>
    Public Const UPD As String = "1"
    ''' <summary>削除</summary>
    Public Const DEL As String = "2"
End Class
End Namespace

' Two string codes mark a record's state: "0" before update, "1" after.
Namespace Consts.Db
Public Class MstDataStatKbn
    ''' <summary>更新前</summary>
    Public Const BEFORE_UPD As String = "0"
    ''' <summary>更新後</summary>
    Public Const AFTER_UPD As String = "1"
End Class
End Namespace

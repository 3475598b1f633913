' Defines normal and all-records mode codes as one-character strings.
Namespace Consts.Db
Public Class sysMode
    '通常モード
    Public Const sysMode_Tsujo As String = "0"
    '全件モード
    Public Const sysMode_All As String = "1"
End Class
End Namespace

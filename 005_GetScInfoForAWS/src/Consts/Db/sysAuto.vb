' Defines manual and automatic run codes as one-character strings.
Namespace Consts.Db
Public Class sysAuto
    '手動
    Public Const sysAuto_Syudou As String = "0"
    '自動
    Public Const sysAuto_Auto As String = "1"
End Class
End Namespace

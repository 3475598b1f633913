' Defines two acquisition-target codes, "0" and "1", as strings.
Namespace Consts.Db
Public Class TargetToBeAcquired
    'キーエンス名
    Public Const Kyotsu As String = "0"                         '共通
    Public Const Machine As String = "1"                        '機械設定
End Class
End Namespace

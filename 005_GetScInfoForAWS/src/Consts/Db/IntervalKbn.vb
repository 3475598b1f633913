' Defines three one-character interval-type codes as strings; no lookup method is provided.
Namespace Consts.Db
Public Class IntervalKbn
    'キーエンス名
    Public Const ToujitsuSyokai As String = "0"                 '当日初回
    Public Const ShiteiNisu As String = "1"                     '指定日数
    Public Const Rinji As String = "9"                          '臨時
End Class
End Namespace

' Defines two default-scan mode codes as strings; the name region is empty.
Namespace Consts.Db
Public Class OkurijoUseDefault
    '規定値

    'キーエンス名
    Public Const SINKI_HAKO As String = "0"            '新規ハコスキャン
    Public Const CHUSYUTU_HAKO As String = "1"           '抽出ハコスキャン

#Region "String"                    '名前

#End Region
End Class
End Namespace

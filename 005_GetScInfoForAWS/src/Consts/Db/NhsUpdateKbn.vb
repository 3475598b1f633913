' Defines three update-type codes as one-character strings; the name region is empty.
Namespace Consts.Db
Public Class NhsUpdateKbn
    '更新区分

    'キーエンス名
    Public Const NO_UPDATE As String = "0"                         '更新なし
    Public Const AUTO_UPDATE As String = "1"                        '自動更新
    Public Const SHOW_MESSAGE As String = "2"                       'メッセージあり

#Region "String"                    '名前

#End Region
End Class
End Namespace

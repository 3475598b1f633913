' Search-condition constants whose values are the Japanese phrases themselves, so each value
' doubles as its display text; the name region is empty.
Namespace Consts.Db
Public Class InvSearchCondi

    '検索条件
    Public Const BeginingWith As String = "で始まる"                        '"で始まる"
    Public Const Including As String = "を含む"                             '"を含む"
    Public Const Matching As String = "と一致"                              '"と一致"
    Public Const MoreThan As String = "から"                                '"から"
    Public Const LessThan As String = "まで"                                '"まで"

#Region "String"                    '名前

#End Region
End Class
End Namespace

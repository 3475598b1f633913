' Defines string codes for a data category, with no lookup method.
Namespace Consts.Db
Public Class KnpHimodataKbn
    'ASKへの紐データデータ区分

    '商品ﾏｽﾀ
    Public Const NoControl As String = "0"                         '制御なし

    '品単位l
    Public Const ItemCompleted As String = "1"                        '確定後

    '送り状単位
    Public Const OkurijoCompleted As String = "2"                      '検品確定後

    ''' <summary>
    ''' Same value as ItemCompleted, so the two can't be told apart once stored.
    ''' </summary>
    Public Const ItemOkurijoCompleted As String = "1"

End Class
End Namespace

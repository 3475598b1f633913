' Defines inspection-function codes as strings, with no lookup method.
Namespace Consts.Db
Public Class KnpKenpinkinouKbn
    '検品機能区分

    '商品ﾏｽﾀ
    Public Const NoUse As String = "0"                         '制御なし

    '品単位l
    Public Const ItemKenpinUse As String = "1"                        '検品確定後

    '送り状単位
    Public Const OkurijoKenpinUse As String = "2"                      '検品確定後

    ''' <summary>
    ''' Equals ItemKenpinUse ("1"), so a stored "1" matches both constants.
    ''' </summary>
    Public Const ItemOkurijoAutoExec As String = "1"

End Class
End Namespace

' Holds fixed values for invoices: a 100-day count, collection caps of 300000 and 30000, a reissue
' marker and a two-asterisk string.
Namespace Consts.Status
Public Class OkurijyoInfo
    Public Const OKURIJYO_NO_YUKOU_DAYS As Integer = 100            '<| 送り状ファイル番号有効日付数(X日以前の日付)
    Public Const OKURIJYO_COLLECT_MAX_MONEY As Integer = 300000     '<| 送り状での集金可能額上限
    Public Const OKURIJYO_COMPACT_COLLECT_MAX_MONEY As Integer = 30000     '<| 送り状コンパクト集金時　商品金額+消費税+送料+集金手数料 上限

    Public Const OKURIJYO_SAIHAKKO As String = "[再]"
    Public Const B2_SHOHINSIZE As String = "**"
End Class
End Namespace

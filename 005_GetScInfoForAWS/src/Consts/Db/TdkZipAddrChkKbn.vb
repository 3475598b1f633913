Namespace Consts.Db
''' <summary>
''' Postal-code address check: "0" only warns, "1" auto-fills a correct address.
''' </summary>
Public Class TdkZipAddrChkKbn
    ''' <summary>
    ''' 『0』無し、警告まで
    ''' </summary>
    Public Const ALERT As String = "0"
    ''' <summary>
    ''' 正しい住所の場合、自動入力する
    ''' </summary>
    Public Const CONFIRM As String = "1"
End Class
End Namespace

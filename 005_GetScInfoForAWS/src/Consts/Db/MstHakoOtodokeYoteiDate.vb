' Defines three one-character codes for a delivery-date option, stored as strings with no lookup.
Namespace Consts.Db
Public Class MstHakoOtodokeYoteiDate
    '区分
    Public Const EMPTY As String = "0"                              'なし
    Public Const SHORTEST As String = "1"                           '最短日
    Public Const NEXT_DAY As String = "2"                           '翌々日
End Class
End Namespace

' Defines three one-character check-type codes for received fields, as strings with no name
' lookup.
Namespace Consts.Db
Public Class InvExtrChk

    '受信項目チェック区分
    Public Const DateCheck As String = "1"                   '日付チェック
    Public Const NumericCheck As String = "2"                'ﾃﾞｰﾀﾀｲﾌﾟﾁｪｯｸ
    Public Const YubinCheck As String = "3"                  '郵便番号区分

End Class
End Namespace

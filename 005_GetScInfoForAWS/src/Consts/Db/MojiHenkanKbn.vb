' Defines two-digit character-conversion type codes; as strings, "01" and "1" differ, so the
' leading zero is part of each code.
Namespace Consts.Db
Public Class MojiHenkanKbn

    Public Const ZENGIN_TELE_CHAR As String = "01"           '文字
    Public Const ZENGIN_TELE_RANGE As String = "02"          '範囲
    Public Const SHIFT_JIS_CODE_LEVEL1_2_RANGE As String = "03"
    Public Const SHIFT_JIS_CODE_LEVEL1_2_CHAR As String = "04"
End Class
End Namespace

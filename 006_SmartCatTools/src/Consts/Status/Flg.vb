' String flag values "1" and "0", with shared helpers that turn a flag into one of three display
' name pairs (ON/OFF, あり/なし, 可/不可), turn a Boolean or a string into a flag, and test for ON. Every
' helper is stateless and compares against the two constants, so changing a constant changes every
' result at once.
Namespace Consts.Status
''' <summary>
''' フラグ定数クラス
''' </summary>
''' <remarks></remarks>
Public Class Flg

    ''' <summary>フラグON</summary>
    Public Const FlgOn As String = "1"

    ''' <summary>フラグOFF</summary>
    Public Const FlgOff As String = "0"

    ''' <summary>
    ''' フラグ名称を取得する
    ''' </summary>
    ''' <param name="flg">フラグの値</param>
    Public Overloads Shared Function GetNameONOFF(ByVal flg As String) As String

        ' Null and empty both give an empty name before the Select runs. Any other value that is
        ' not exactly "1" or "0", such as " 1" or "2", reaches Case Else and also gives an empty
        ' name.
        If String.IsNullOrEmpty(flg) Then Return ""

        Select Case flg
            Case FlgOn
                Return "ON"
            Case FlgOff
                Return "OFF"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' ありなし名称を取得する
    ''' </summary>
    ''' <param name="flg">フラグの値</param>
    Public Overloads Shared Function GetNameAriNasi(ByVal flg As String) As String

        If String.IsNullOrEmpty(flg) Then Return ""

        Select Case flg
            Case FlgOn
                Return "あり"
            Case FlgOff
                Return "なし"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' 可否名称を取得する
    ''' </summary>
    ''' <param name="flg">フラグの値</param>
    Public Overloads Shared Function GetNameKaFuka(ByVal flg As String) As String

        If String.IsNullOrEmpty(flg) Then Return ""

        Select Case flg
            Case FlgOn
                Return "可"
            Case FlgOff
                Return "不可"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' 値に応じてフラグON/OFFを返します。
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function GetFlagValueByBoolean(ByVal value As Boolean) As String
        ' True maps to "1" and False to "0", so IsFlgOn on the result gives back the original
        ' Boolean.
        If value Then
            Return FlgOn
        Else
            Return FlgOff
        End If
    End Function

    ''' <summary>
    ''' 値に応じてフラグON/OFFを返します。
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function GetFlagValueByString(ByVal value As String) As String
        ' Turns any string into a valid flag. Only the exact text "1" stays ON, while "0", "",
        ' Nothing, "on" or "2" all become "0", because VB string equality treats Nothing as empty
        ' instead of throwing.
        If value = FlgOn Then
            Return FlgOn
        Else
            Return FlgOff
        End If
    End Function

    ''' <summary>
    ''' 値がONか
    ''' </summary>
    ''' <param name="value">チェック対象の値</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsFlgOn(ByVal value As String) As Boolean
        If value = FlgOn Then
            Return True
        Else
            Return False
        End If
    End Function

End Class
End Namespace

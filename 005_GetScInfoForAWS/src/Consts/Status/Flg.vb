' Converts between the "1"/"0" flag strings, Boolean values and three pairs of display labels. The
' three label functions return an empty string for Nothing, empty or any other value, while the
' conversion and test functions treat everything except "1" as off.
Option Compare Text

Namespace Consts.Status
Public Class Flg

    ''' <summary>
    ''' 1
    ''' </summary>
    Public Const FlgOn As String = "1"
    ''' <summary>
    ''' 0
    ''' </summary>
    Public Const FlgOff As String = "0"

    Public Shared Function GetNameONOFF(flg As String) As String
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
    Public Shared Function GetNameAriNasi(flg As String) As String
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
    Public Shared Function GetNameKaFuka(flg As String) As String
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

    Public Shared Function GetFlagValueByBoolean(value As Boolean) As String
        If value Then
            Return FlgOn
        End If
        Return FlgOff
    End Function

    ''' <summary>
    ''' Only "1" stays "1"; Nothing, an empty string or "2" all become "0", so the result is always
    ''' one of the two constants.
    ''' </summary>
    Public Shared Function GetFlagValueByString(value As String) As String
        If value = FlgOn Then
            Return Flg.FlgOn
        End If
        Return FlgOff
    End Function

    ''' <summary>
    ''' IsFlgOn(GetFlagValueByBoolean(b)) returns b for either Boolean value.
    ''' </summary>
    Public Shared Function IsFlgOn(value As String) As Boolean
        If value = FlgOn Then
            Return True
        End If
        Return False
    End Function
End Class
End Namespace

' Gives a full and a short Japanese label for the confirmed/unconfirmed flag; any other value
' yields an empty string.
Option Compare Text
Namespace Consts.Db
Public Class OkurijoKenpFlag
    Public Const Confirmed As String = "1"                  '確定
    Public Const NotConfirmed As String = "0"               '未確定

    ''' <summary>
    ''' There's no Nothing check, but Visual Basic compares Nothing as an empty string, so Nothing
    ''' falls to Case Else and returns "".
    ''' </summary>
    Public Shared Function GetName(ByVal flagValue As String) As String
        Select Case flagValue
            Case Confirmed
                Return "送り状検品確定済み"
            Case NotConfirmed
                Return "送り状検品未確定"
            Case Else
                Return ""
        End Select
    End Function
    Public Shared Function GetRyakuName(ByVal flagValue As String) As String
        Select Case flagValue
            Case Confirmed
                Return "確定済み"
            Case NotConfirmed
                Return "未確定"
            Case Else
                Return ""
        End Select
    End Function
End Class
End Namespace

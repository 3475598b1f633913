' Defines a confirmation flag with "1" and "0" and gives two label forms: a full one from GetName
' and a shortened one from GetRyakuName.
Option Compare Text

Namespace Consts.Db
Public Class SyukaKenpFlag

    Public Const Confirmed As String = "1"
    Public Const NotConfirmed As String = "0"

    ''' <summary>
    ''' There is no Nothing guard: a Nothing argument compares as an empty string, matches neither
    ''' case and returns an empty string. GetRyakuName behaves the same way.
    ''' </summary>
    Public Shared Function GetName(flagValue As String) As String
        Select Case flagValue
            Case SyukaKenpFlag.Confirmed
                Return "商品検品確定済み"
            Case SyukaKenpFlag.NotConfirmed
                Return "商品検品未確定"
            Case Else
                Return ""
        End Select
    End Function

    Public Shared Function GetRyakuName(flagValue As String) As String
        Select Case flagValue
            Case SyukaKenpFlag.Confirmed
                Return "確定済み"
            Case SyukaKenpFlag.NotConfirmed
                Return "未確定"
            Case Else
                Return ""
        End Select
    End Function

End Class
End Namespace

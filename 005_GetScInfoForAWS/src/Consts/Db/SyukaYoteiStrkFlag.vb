' Defines flag values "0" and "1" and labels them through GetName with the same text as
' SyukaKekaStrkFlag. Nothing or any other value gives an empty string.
Option Compare Text

Namespace Consts.Db
Public Class SyukaYoteiStrkFlag

    Public Const MI_SYUTURYOKU As String = "0"
    Public Const SYUTURYOKU_ZUMI As String = "1"

    Public Shared Function GetName(syukaYoteiStrkFlag As String) As String
        If syukaYoteiStrkFlag Is Nothing Then
            Return ""
        End If

        Select Case syukaYoteiStrkFlag
            Case MI_SYUTURYOKU
                Return "未出力"
            Case SYUTURYOKU_ZUMI
                Return "出力済み"
            Case Else
                Return ""
        End Select
    End Function


End Class
End Namespace

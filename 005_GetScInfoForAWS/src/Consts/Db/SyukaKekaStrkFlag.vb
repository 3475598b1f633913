' Defines flag values "0" and "1" and labels them through GetName with the same text as
' SyukaYoteiStrkFlag. Nothing or any other value yields an empty string.
Option Compare Text

Namespace Consts.Db
Public Class SyukaKekaStrkFlag

    Public Const MI_SYUTURYOKU As String = "0"
    Public Const SYUTURYOKU_ZUMI As String = "1"

    Public Shared Function GetName(syukaYoteiStrkFlag As String) As String
        If syukaYoteiStrkFlag Is Nothing Then
            Return ""
        End If

        Select Case syukaYoteiStrkFlag
            Case SyukaKekaStrkFlag.MI_SYUTURYOKU
                Return "未出力"
            Case SyukaKekaStrkFlag.SYUTURYOKU_ZUMI
                Return "出力済み"
            Case Else
                Return ""
        End Select

    End Function

End Class
End Namespace

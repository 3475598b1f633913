' Defines three processing codes, "0" to "2". GetName returns the same text as the inline comment
' on each constant, and Nothing or an unknown code gives an empty string.
Option Compare Text

Namespace Consts.Db
Public Class SyoriKbn

    Public Const TORIKOMI As String = "0"   '取込
    Public Const HENKAN As String = "1"     '値変換
    Public Const CUT As String = "2"        '切出し

    Public Shared Function GetName(syoriKbn As String) As String
        If syoriKbn Is Nothing Then
            Return ""
        End If

        Select Case syoriKbn
            Case TORIKOMI
                Return "取込"
            Case HENKAN
                Return "値変換"
            Case CUT
                Return "切出し"
            Case Else
                Return ""
        End Select
    End Function

End Class
End Namespace

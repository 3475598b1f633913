' Defines a flag where "0" is YUKO and "1" is MUKO, and GetName labels them as 有効 and 無効. Nothing
' or any other value yields an empty string.
Option Compare Text

Namespace Consts.Db
Public Class SyukaSijiMukoFlag

    Public Const YUKO As String = "0"
    Public Const MUKO As String = "1"

    Public Shared Function GetName(syukaSijiMukoFlag As String) As String

        If syukaSijiMukoFlag Is Nothing Then
            Return ""
        End If

        Select Case syukaSijiMukoFlag
            Case YUKO
                Return "有効"
            Case MUKO
                Return "無効"
            Case Else
                Return ""
        End Select

    End Function


End Class
End Namespace

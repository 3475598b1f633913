' Defines the import kinds "0" and "1", using the same member names as SnhSiwakeImportFileName.
' GetName labels them and returns an empty string for Nothing or any other value.
Option Compare Text

Namespace Consts.Db
Public Class SnhSiwakeImportKbn

    Public Const IPPAN As String = "0"
    Public Const TAKUHAI As String = "1"

    Public Shared Function GetName(torikomiKbn As String) As String
        If torikomiKbn Is Nothing Then
            Return ""
        End If

        Select Case torikomiKbn
            Case SnhSiwakeImportKbn.IPPAN
                Return "一般"
            Case SnhSiwakeImportKbn.TAKUHAI
                Return "宅配"
            Case Else
                Return ""
        End Select
    End Function

End Class
End Namespace

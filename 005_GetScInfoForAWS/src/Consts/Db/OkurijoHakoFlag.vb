' Defines the flag values "0" and "1", and GetName turns each into its label ("未発行" or "発行済み");
' Nothing or any other value yields an empty string.
Option Compare Text

Namespace Consts.Db
Public Class OkurijoHakoFlag

    Public Const MI_HAKO As String = "0"
    Public Const HAKO_ZUMI As String = "1"

    Public Shared Function GetName(okurijoHakoFlag As String) As String
        If okurijoHakoFlag Is Nothing Then
            Return ""
        End If

        Select Case okurijoHakoFlag
            Case MI_HAKO
                Return "未発行"
            Case HAKO_ZUMI
                Return "発行済み"
            Case Else
                Return ""
        End Select

    End Function

End Class
End Namespace

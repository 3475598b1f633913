' Defines four import status codes, "0" to "3", and GetName turns each into its label, returning
' an empty string for Nothing or any other code.
Option Compare Text

Namespace Consts.Status
Public Class ImportStatus

    ''' <summary> 警告 </summary>
    Public Const ALERT As String = "0"

    ''' <summary> 異常(取込) </summary>
    Public Const ERR As String = "1"

    ''' <summary> 正常 </summary>
    Public Const NOMAL As String = "2"

    ''' <summary> 要確認 </summary>
    Public Const CONFIRM As String = "3"

    ''' <summary>
    ''' Example: "3" returns the needs-confirmation label, while "4" or an empty string returns an
    ''' empty string.
    ''' </summary>
    Public Shared Function GetName(ByVal importStatus As String) As String
        If importStatus Is Nothing Then Return ""
        Select Case importStatus
            Case ALERT
                Return "警告"
            Case ERR
                Return "異常(取込)"
            Case NOMAL
                Return "正常"
            Case CONFIRM
                Return "要確認"
            Case Else
                Return ""
        End Select
    End Function

End Class
End Namespace

' Defines six print condition codes, "0" to "5", and GetName maps each to a label for new,
' reprint, additional or individual issue. Option Compare Text makes the matching
' case-insensitive.
Option Compare Text

Namespace Consts.Status
Public Class PrintCondition
    ''' <summary> 発行指示済み以外 </summary>
    Public Const MIHAKO As String = "0"
    Public Const REPRINT_RIREKI As String = "1"
    Public Const REPRINT_INPUT As String = "2"
    Public Const ADD_PRINT As String = "3"
    Public Const KOBETU_PRINT As String = "4"
    Public Const KOBETU_NEW_PRINT As String = "5"

    ''' <summary>
    ''' Nothing returns early; example: "4" gives the individual issue (master) label, and "6" falls
    ''' through to an empty string.
    ''' </summary>
    Public Shared Function GetName(ByVal printConditon As String) As String
        If printConditon Is Nothing Then Return ""
        Select Case printConditon
            Case MIHAKO
                Return "新規発行"
            Case REPRINT_RIREKI
                Return "印刷履歴より選択して再印刷"
            Case REPRINT_INPUT
                Return "詳細条件を指定して再印刷"
            Case ADD_PRINT
                Return "追加発行"
            Case KOBETU_PRINT
                Return "個別発行（マスタ）"
            Case KOBETU_NEW_PRINT
                Return "個別発行（データ取込）"
            Case Else
                Return ""
        End Select
    End Function

End Class
End Namespace

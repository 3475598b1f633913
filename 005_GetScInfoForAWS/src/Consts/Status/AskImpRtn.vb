' Defines three import result codes, "0" to "2", and GetName maps them to labels for normal, error
' and zero-byte file. Nothing and any unlisted code, including an empty string, both give an empty
' string.
Option Compare Text

Namespace Consts.Status
Public Class AskImpRtn
    ''' <summary>
    ''' 正常
    ''' </summary>
    Public Const ASK_IMP_NOMAL As String = "0"

    ''' <summary>
    ''' エラー
    ''' </summary>
    Public Const ASK_IMP_ERR As String = "1"

    ''' <summary>
    ''' ファイルサイズ０
    ''' </summary>
    Public Const ASK_IMP_Z As String = "2"

    Public Shared Function GetName(ByVal importStatus As String) As String
        If importStatus Is Nothing Then Return ""
        Select Case importStatus
            Case ASK_IMP_NOMAL
                Return "正常"
            Case ASK_IMP_ERR
                Return "エラー"
            Case ASK_IMP_Z
                Return "0バイトファイル"
            Case Else
                Return ""
        End Select
    End Function
End Class
End Namespace

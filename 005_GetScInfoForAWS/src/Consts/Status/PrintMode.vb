Option Compare Text

Namespace Consts.Status
Public Class PrintMode
    ''' <summary>
    ''' 印刷モード OR プレビューモード プレビュー
    ''' </summary>
    Public Const preview As String = "0"
    ''' <summary>
    ''' 印刷モード OR プレビューモード  印刷
    ''' </summary>
    Public Const print As String = "1"

    ''' <summary>
    ''' "0" is preview and "1" is print. Nothing or any other value returns an empty name rather
    ''' than throwing.
    ''' </summary>
    Public Shared Function GetName(ByVal printMode As String) As String
        If printMode Is Nothing Then Return ""
        Select Case printMode
            Case preview
                Return "プレビュー"
            Case print
                Return "印刷"
            Case Else
                Return ""
        End Select
    End Function
End Class
End Namespace

' Maps activation-mode codes to Japanese display labels, one short and one full; only SP_ONRY gets
' a label, and every other input, Nothing and NORMAL included, yields an empty string.
Option Compare Text
Namespace Consts.AppSetting
Public Class ActivationMode

    'キーエンス名
    Public Const SP_ONRY As String = "SP"                             'ＳＰ専用
    Public Const NORMAL As String = ""                                'ふつう

#Region "String"               '名前
    ''' <summary>
    ''' Under Option Compare Text the Select Case match ignores letter case, so "sp" also returns
    ''' the short label.
    ''' </summary>
    Public Shared Function GetName(ByVal _activationMode As String) As String
        If _activationMode Is Nothing Then
            Return ""
        End If
        Select Case _activationMode
            Case SP_ONRY
                Return "ＳＰ専用"
            Case Else
                Return ""
        End Select
    End Function
    Public Shared Function GetFullName(ByVal _activationMode As String) As String
        If _activationMode Is Nothing Then
            Return ""
        End If
        Select Case _activationMode
            Case SP_ONRY
                Return "セキュリティパッケージ専用"
            Case Else
                Return ""
        End Select
    End Function
#End Region
End Class
End Namespace

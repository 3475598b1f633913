' Defines two independent sets of one-digit codes, API result status and operation type, and a
' GetName that labels only the operation types.
Option Compare Text
Namespace Consts.Db
Public Class AskErrorKbn
    ' マスタークラス

    'キーエンス名
    Public Const API_OK As String = "1"                         '正常
    Public Const API_NG As String = "2"                         '異常
    Public Const API_ERR As String = "3"                        'エラー

    Public Const YOSIN_TOROKU As String = "1"                         '与信登録
    Public Const YOSIN_TORIKESI As String = "2"                         '与信取消
    Public Const SHUKA_TOROKU As String = "3"                         '出荷登録

#Region "String"                    '名前
    ''' <summary>
    ''' GetName labels values, not sets: both sets use "1" to "3", so GetName(API_OK) returns 与信登録
    ''' and GetName(API_ERR) returns 出荷登録.
    ''' </summary>
    Public Shared Function GetName(ByVal askErrorKbn As String) As String
        If askErrorKbn Is Nothing Then
            Return ""
        End If
        Select Case askErrorKbn
            Case YOSIN_TOROKU
                Return "与信登録"
            Case YOSIN_TORIKESI
                Return "与信取消"
            Case SHUKA_TOROKU
                Return "出荷登録"
            Case Else
                Return ""
        End Select
    End Function
#End Region
End Class
End Namespace

' Maps the two error-origin codes to Japanese display names; any other value, and Nothing, gives
' an empty string.
Option Compare Text
Namespace Consts.Db
Public Class AskErrorHasseimoto
    'キーエンス名
    Public Const ERR_MOTO_SC As String = "1"                         'スマートＣａｔ
    Public Const ERR_MOTO_ASK As String = "2"                        'あんしん決済

#Region "String"                    '名前
    ''' <summary>
    ''' Matching is on the whole string, so "01" falls to Case Else and returns "".
    ''' </summary>
    Public Shared Function GetName(ByVal askErrorKbn As String) As String
        If askErrorKbn Is Nothing Then
            Return ""
        End If
        Select Case askErrorKbn
            Case ERR_MOTO_SC
                Return "スマートＣａｔ"
            Case ERR_MOTO_ASK
                Return "あんしん決済"
            Case Else
                Return ""
        End Select
    End Function
#End Region
End Class
End Namespace

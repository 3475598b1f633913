' Names slip-type codes and, through GetKbn, reclassifies a code from piece count and weight
' before naming it. The three-argument GetName chains GetKbn into the one-argument GetName, and
' IsTakuhai tests whether a code falls in the TAKUHAI/KOJIN pair.
Option Compare Text
Namespace Consts.Db
Public Class SeinoGenpyoKbn

    '制野原票区分

    '商品ﾏｽﾀ
    Public Const IPPAN As String = "0"                         '一般
    Public Const TAKUHAI As String = "1"                        '宅配
    Public Const MINI As String = "2"                          'ミニ
    Public Const KOJIN As String = "3"                          '個人

#Region "String"                    '名前

    Public Shared Function GetName(ByVal kbn As String) As String

        ' Null or empty gives String.Empty, while an unknown code gives the undefined-type label,
        ' so the two cases stay distinguishable.
        If String.IsNullOrEmpty(kbn) Then
            Return String.Empty
        End If
        Select Case kbn
            Case IPPAN
                Return "一般"
            Case TAKUHAI
                Return "宅配"
            Case MINI
                Return "ミニ"
            Case KOJIN
                Return "個人"
            Case Else
                Return "未定義の原票区分"
        End Select

    End Function


    ''' <summary>
    ''' When GetKbn rejects its input it returns String.Empty, which the inner GetName turns into an
    ''' empty string, not the undefined label.
    ''' </summary>
    Public Shared Function GetName(ByVal kbn As String, ByVal koguchisu As Decimal, ByVal weight As Decimal) As String

        '原票区分と個口数と重量から割り出したGetNameを返す
        Return GetName(GetKbn(kbn, koguchisu, weight))

    End Function

    Public Shared Function GetKbn(ByVal kbn As String, ByVal koguchisu As Decimal, ByVal weight As Decimal) As String

        If String.IsNullOrEmpty(kbn) Then
            Return String.Empty
        End If
        ' After these guards koguchisu is at least 1, so the later koguchisu <= 1 test holds only
        ' for exactly 1; a fraction such as 1.5 fails it.
        If koguchisu < 1 Then
            Return String.Empty
        End If
        If weight < 0 Then
            Return String.Empty
        End If
        Select Case kbn
            Case IPPAN, MINI
                ' Example: kbn "0", one piece, 15 kg gives MINI; the same with 2 pieces or 20.5 kg
                ' gives IPPAN.
                If weight <= 20 AndAlso koguchisu <= 1 Then
                    'ミニ
                    Return MINI
                Else
                    Return IPPAN
                End If
            Case TAKUHAI, KOJIN
                If weight <= 20 AndAlso koguchisu <= 1 Then
                    '宅配
                    Return TAKUHAI
                Else
                    Return KOJIN
                End If
            Case Else
                Return String.Empty

        End Select
    End Function

    ''' <summary>
    ''' Nothing compares as an empty string and returns False.
    ''' </summary>
    Public Shared Function IsTakuhai(ByVal kbn As String) As Boolean
        Select Case kbn
            Case TAKUHAI, KOJIN
                Return True
            Case Else
                Return False
        End Select
    End Function

#End Region

End Class
End Namespace

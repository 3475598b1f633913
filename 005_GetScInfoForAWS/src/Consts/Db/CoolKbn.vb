' Maps temperature-class codes to Japanese names; DUMMY_COOL, any unknown code and Nothing give an
' empty string.
Option Compare Text
Namespace Consts.Db
Public Class CoolKbn

    'キーエンス名
    Public Const JOUON As String = "0"                         '常温
    Public Const REITO As String = "1"                        '冷凍
    Public Const REIZO As String = "2"                         '冷蔵
    ''' <summary>
    ''' DUMMY_COOL has no case in GetName, so GetName("9") returns "" just like an unknown code.
    ''' </summary>
    Public Const DUMMY_COOL As String = "9"                         'ダミー冷区分

#Region "String"               '名前
    Public Shared Function GetName(ByVal coolKbn As String) As String
        If coolKbn Is Nothing Then
            Return ""
        End If
        Select Case coolKbn
            Case JOUON
                Return "常温"
            Case REITO
                Return "冷凍"
            Case REIZO
                Return "冷蔵"
            Case Else
                Return ""
        End Select
    End Function
#End Region
End Class
End Namespace

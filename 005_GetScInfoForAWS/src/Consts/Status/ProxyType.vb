' Defines proxy modes as Integer codes 0 to 3, and GetName maps each to a label. Any number
' outside that range, such as 4 or -1, returns an empty string.
Namespace Consts.Status
Public Class ProxyType
    Public Const NoProxy As Integer = 0
    Public Const InternetOption As Integer = 1
    Public Const Windows As Integer = 2
    Public Const Application As Integer = 3

    Public Shared Function GetName(ByVal proxyType As Integer) As String
        Select Case proxyType
            Case NoProxy
                Return "プロキシを使わない"
            Case InternetOption
                Return "インターネットオプション設定"
            Case Windows
                Return "Windows認証情報"
            Case Application
                Return "アプリケーションで保有する認証情報"
            Case Else
                Return ""
        End Select
    End Function
End Class
End Namespace

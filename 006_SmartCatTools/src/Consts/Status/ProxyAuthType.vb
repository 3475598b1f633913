' Integer codes 0 to 3 for how the proxy and its credentials are chosen, with GetName giving each
' code's Japanese label; code 1 is labelled as the default.
Namespace Consts.Status
Public Class ProxyAuthType

    Public Const NoProxy As Integer = 0
    Public Const InternetOption As Integer = 1
    Public Const Windows As Integer = 2
    Public Const Application As Integer = 3

    Public Overloads Shared Function GetName(ByVal proxyAuthType As Integer) As String
        Select Case proxyAuthType
            Case NoProxy
                Return "プロキシを使わない"
            Case InternetOption
                Return "インターネットオプション設定を利用(既定)"
            Case Windows
                Return "Windows認証情報を利用"
            Case Application
                Return "アプリケーションで保有する認証情報を利用"
            Case Else
                ' Any other integer, such as -1 or 4, gets an empty label.
                Return ""
        End Select

    End Function
End Class
End Namespace

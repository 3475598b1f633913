' Defines the four proxy authentication modes as integer codes and maps each code to its Japanese
' display label.
Namespace Consts.Status
    Public Class ProxyAuthType
        Public Const NoProxy As Integer = 0
        Public Const InternetOption As Integer = 1
        Public Const Windows As Integer = 2
        Public Const Application As Integer = 3

        Public Shared Function GetName(proxyAuthType As Integer) As String
            ' The cases use the literals 0 to 3 instead of the constants above, so renumbering a
            ' constant also means changing its case here; an unknown code gives an empty string.
            Select Case proxyAuthType
                Case 0
                    Return "プロキシを使わない"
                Case 1
                    Return "インターネットオプション設定を利用(既定)"
                Case 2
                    Return "Windows認証情報を利用"
                Case 3
                    Return "アプリケーションで保有する認証情報を利用"
                Case Else
                    Return ""
            End Select
        End Function
    End Class
End Namespace

Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' ユーザー検索イベントの引数
    ''' </summary>
    Public Class UserControlSearchEventArgs
        Inherits EventArgs

        Public Sub New()
            MyBase.New()
        End Sub

    End Class
End Namespace

Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' 待機ウィンドウの処理実行イベントの引数
    ''' </summary>
    Public Class WaitWindowDoWorkEventArgs
        Inherits EventArgs

        Public Sub New()
            MyBase.New()
        End Sub

    End Class
End Namespace

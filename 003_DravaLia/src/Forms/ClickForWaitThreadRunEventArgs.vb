Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' 待機ウィンドウ表示中の処理実行イベントの引数
    ''' </summary>
    Public Class ClickForWaitThreadRunEventArgs
        Inherits EventArgs

        Public Sub New()
            MyBase.New()
        End Sub

    End Class
End Namespace

Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' コントロールのクリア前イベントの引数（Cancel=True でクリアを中止）
    ''' </summary>
    Public Class ControlClearingEventArgs
        Inherits System.ComponentModel.CancelEventArgs

        Public Sub New()
            MyBase.New()
        End Sub

    End Class
End Namespace

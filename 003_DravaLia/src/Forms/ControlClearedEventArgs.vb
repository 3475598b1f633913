Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' コントロールのクリア後イベントの引数
    ''' </summary>
    Public Class ControlClearedEventArgs
        Inherits EventArgs

        Public Sub New()
            MyBase.New()
        End Sub

    End Class
End Namespace

Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' エラーチェック結果イベントの引数
    ''' </summary>
    Public Class ErrorCheckResultEventArgs
        Inherits EventArgs

        Private _control As Control

        Public Sub New(control As Control)
            MyBase.New()
            _control = control
        End Sub

        Public ReadOnly Property Control As Control
            Get
                Return _control
            End Get
        End Property
    End Class
End Namespace

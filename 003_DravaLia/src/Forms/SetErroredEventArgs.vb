Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' エラープロバイダにエラーが設定された時のイベント引数
    ''' </summary>
    Public Class SetErroredEventArgs
        Inherits EventArgs

        Private _control As Control
        Private _message As String

        Public Sub New(control As Control, message As String)
            MyBase.New()
            _control = control
            _message = message
        End Sub

        Public ReadOnly Property Control As Control
            Get
                Return _control
            End Get
        End Property
        Public ReadOnly Property Message As String
            Get
                Return _message
            End Get
        End Property
    End Class
End Namespace

Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' ユーザー書式（値設定時）イベントの引数。TextValue に表示する文字列を設定します。
    ''' </summary>
    Public Class UserFormatSetTextEventArgs
        Inherits EventArgs

        Private _textValue As String
        Private _isEnter As Boolean

        Public Sub New(text As String, isEnter As Boolean)
            MyBase.New()
            _textValue = text
            _isEnter = isEnter
        End Sub

        Public Property TextValue As String
            Get
                Return _textValue
            End Get
            Set(value As String)
                _textValue = value
            End Set
        End Property
        Public ReadOnly Property IsEnter As Boolean
            Get
                Return _isEnter
            End Get
        End Property
    End Class
End Namespace

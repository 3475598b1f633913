Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' ユーザー書式（値取得時）イベントの引数。TextValue に書式を外した文字列を設定します。
    ''' </summary>
    Public Class UserFormatGetTextEventArgs
        Inherits EventArgs

        Private _textValue As String

        Public Sub New(text As String)
            MyBase.New()
            _textValue = text
        End Sub

        Public Property TextValue As String
            Get
                Return _textValue
            End Get
            Set(value As String)
                _textValue = value
            End Set
        End Property
    End Class
End Namespace

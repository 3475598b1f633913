' Event data raised when an error check finishes, holding the list of messages that handlers add.
' The two-argument AddError puts the sub-message on a second line, in parentheses, after a
' line-break marker.
Option Strict On
Option Explicit On

Namespace Forms

    ''' <summary>
    ''' エラーChk完了処理のためのクラス（ユーザー使用用）
    ''' </summary>
    Public Class ErrorCheckedEventArgs
        Inherits EventArgs

        '/// <summary>エラーメッセージ</summary>
        Private _errorMessage As New List(Of String)

#Region "init method"

        Public Sub New()
            MyBase.New()
        End Sub

#End Region

#Region "public property"
        ''' <summary>
        ''' エラーメッセージ設定・取得
        ''' </summary>
        Public ReadOnly Property ErrorMessage() As List(Of String)
            Get
                ' Returns the live list, so messages added here are exactly what later readers of
                ' ErrorMessage see, in insertion order.
                Return Me._errorMessage
            End Get
        End Property
#End Region

#Region "public method"

        ''' <summary>
        ''' エラーメッセージの追加
        ''' </summary>
        Public Sub AddError(msg As String)
            Me._errorMessage.Add(msg)
        End Sub

        Public Sub AddError(msg As String, subMsg As String)
            ' In VB "\n" is the two characters backslash and n, not a line break.
            ' ErrorProviderExBase.SetError replaces that marker with a newline, so "Bad value" and
            ' "code" become two lines there.
            Me._errorMessage.Add(msg & "\n" & "(" & subMsg & ")")
        End Sub

#End Region

    End Class

End Namespace

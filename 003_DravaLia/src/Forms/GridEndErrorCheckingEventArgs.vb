' Event data raised before the end-stage grid error check. Handlers set Cancel to True to stop it
' from going ahead.
Option Strict On
Option Explicit On

Namespace Forms

    ''' <summary>
    ''' DataGridViewExBase　エラーChk時、その前にほかのChk処理があればそれを実行するためのクラス
    ''' </summary>
    Public Class GridEndErrorCheckingEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Starts False, so the check proceeds unless a handler explicitly sets Cancel.
        ''' </summary>
        Private _cancel As Boolean = False

#Region "init method"
        Public Sub New()
            MyBase.New()
        End Sub
#End Region

#Region "public property"

        ''' <summary>
        ''' 処理を続行するときはFalse、中止するときはTrue
        ''' </summary>
        Public Property Cancel() As Boolean
            Get
                Return Me._cancel
            End Get
            Set(value As Boolean)
                Me._cancel = value
            End Set
        End Property
#End Region

#Region "public method"

#End Region

    End Class

End Namespace

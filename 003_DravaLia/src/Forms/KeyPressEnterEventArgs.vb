' Event data raised when Enter is pressed. Handlers set MoveCancel to True to stop the focus move
' that would otherwise follow.
Option Strict On
Option Explicit On

Namespace Forms

    ''' <summary>
    ''' エンターキーが押された時に呼ばれるイベント
    ''' </summary>
    Public Class KeyPressEnterEventArgs
        Inherits EventArgs


        ''' <summary>
        ''' フォーカス移動をキャンセルする
        ''' </summary>
        Private _moveCancel As Boolean = False

#Region "init method"
        ''' <summary>
        '''　コンストラクタ
        ''' </summary>
        Public Sub New()
            MyBase.New()

        End Sub

#End Region

#Region "public property"

        ''' <summary>
        ''' フォーカス移動をキャンセルする
        ''' </summary>
        Public Property MoveCancel() As Boolean
            Get
                Return _moveCancel
            End Get
            Set(value As Boolean)
                ' Any handler can set or reset the flag, so when several handlers run, the value
                ' left by the last one is what the caller reads.
                _moveCancel = value
            End Set
        End Property
#End Region

#Region "public method"

#End Region

    End Class

End Namespace

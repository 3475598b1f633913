' Event data raised before a grid cell's error check. Handlers set Cancel to True to stop the
' check, and IsUserInput tells whether the check came from user input.
Option Strict On
Option Explicit On

Namespace Forms

    ''' <summary>
    ''' GridCellのエラーChk前にコールされるイベントのためのクラス
    ''' </summary>
    Public Class CellErrorCheckingEventArgs
        Inherits CellEventArgsBase

        ''' <summary>
        ''' Starts False, so the check goes ahead unless some handler sets Cancel.
        ''' </summary>
        Private _cancel As Boolean = False
        Private _isUserInput As Boolean = False

#Region "init method"

        Public Sub New(cell As DataGridViewCell, grid As DataGridViewExBase, isUserInput As Boolean)

            MyBase.New(cell, grid)
            _isUserInput = isUserInput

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

        'ユーザーによる操作か
        Public ReadOnly Property IsUserInput() As Boolean
            Get
                Return _isUserInput
            End Get
        End Property
#End Region

    End Class

End Namespace

' Event data raised after a grid cell's error check. It carries the cell and grid through
' CellEventArgsBase, a flag telling whether the check came from user input, and a message list
' that handlers fill.
Option Strict On
Option Explicit On

Namespace Forms

    ''' <summary>
    ''' GridCellのエラーChk終了イベントのためのクラス（ユーザー使用用）
    ''' </summary>
    Public Class CellErrorCheckedEventArgs
        Inherits CellEventArgsBase

        ''' <summary>エラーメッセージ</summary>
        Private _errorMessage As New List(Of String)
        Private _isUserInput As Boolean = False

#Region "init method"

        Public Sub New(cell As DataGridViewCell, grid As DataGridViewExBase, isUserInput As Boolean)

            MyBase.New(cell, grid)

            _isUserInput = isUserInput

        End Sub

#End Region

#Region "public property"

        ''' <summary>
        ''' エラーメッセージ設定・取得
        ''' </summary>
        Public ReadOnly Property ErrorMessage() As List(Of String)
            Get
                ' Returns the live list rather than a copy, so handlers may add or remove messages
                ' directly as well as through AddError.
                Return Me._errorMessage
            End Get
        End Property

        ''' <summary>'ユーザーによる操作か</summary>
        Public ReadOnly Property IsUserInput() As Boolean
            Get
                Return _isUserInput
            End Get
        End Property
#End Region

#Region "public method"

        ''' <summary>
        ''' エラーメッセージの追加
        ''' </summary>
        Public Sub AddError(msg As String)
            ' Appends without checking for duplicates, so the same message added twice appears
            ' twice.
            Me._errorMessage.Add(msg)
        End Sub


#End Region

    End Class

End Namespace

' Event data raised once a grid-level error check finishes at its start stage. It collects error
' messages that handlers add.
Option Strict On
Option Explicit On

Namespace Forms

    ''' <summary>
    ''' DataGridViewExBaseエラーChk完了処理のためのクラス
    ''' </summary>
    Public Class GridBeginErrorCheckedEventArgs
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
                ' Returns the live list, so handlers may also add to it directly. Entries keep the
                ' order they were added in.
                Return Me._errorMessage
            End Get
        End Property
#End Region

#Region "public method"

        ''' <summary>
        ''' エラーメッセージの追加
        ''' </summary>
        Public Sub AddError(msg As String)
            ' Appends without removing duplicates, so a repeated message is stored once for each
            ' call.
            Me._errorMessage.Add(msg)
        End Sub

#End Region

    End Class

End Namespace

Namespace Errors
    ''' <summary>
    ''' 1 つのコントロール（セル・行・グリッド）のエラーメッセージを集めます。
    ''' </summary>
    Public Class InputErrorInfo

        Private _errorList As New List(Of String)

        ''' <summary>エラーメッセージを追加します。</summary>
        Public Sub AddError(msg As String)
            _errorList.Add(msg)
        End Sub

        ''' <summary>エラーメッセージの件数</summary>
        Public ReadOnly Property ErrorCount As Integer
            Get
                Return _errorList.Count
            End Get
        End Property

        ''' <summary>エラーメッセージの一覧</summary>
        Public ReadOnly Property ErrorList As List(Of String)
            Get
                Return _errorList
            End Get
        End Property

        ''' <summary>エラーメッセージを区切り文字で連結して返します。</summary>
        Public Overloads Function ToString(separator As String) As String
            Return String.Join(separator, _errorList)
        End Function

        ''' <summary>エラーメッセージを区切り文字で連結して返します（ToString(separator) と同じ）。</summary>
        Default Public ReadOnly Property Item(separator As String) As String
            Get
                Return ToString(separator)
            End Get
        End Property

    End Class
End Namespace

Namespace Errors

    ''' <summary>
    ''' Import時に発生したエラー（行番号、項目、種別とメッセージ）を保持します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Class InputErrorInfoImport

        ''' <summary>エラーの種別</summary>
        Public Enum ErrorTypeList
            ''' <summary>項目のエラー</summary>
            Field = 0
            ''' <summary>行全体のエラー</summary>
            Row
            ''' <summary>ファイル全体のエラー</summary>
            Table
        End Enum

        Private _errorMessages As New List(Of String)

        ''' <summary>発生順の通番（1から）</summary>
        Public Property ErrorSeq As Integer = 0

        ''' <summary>行番号（1からの通番、ファイル全体のエラーは[ Integer.MaxValue ]）</summary>
        Public Property ErrorRowNo As Integer = 0

        ''' <summary>項目のキー名称（行・ファイル全体のエラーはブランク）</summary>
        Public Property ErrorFieldKey As String = ""

        ''' <summary>列Index</summary>
        Public Property ErrorFieldIndex As Integer = 0

        ''' <summary>エラーの種別</summary>
        Public Property ErrorType As ErrorTypeList = ErrorTypeList.Field

        ''' <summary>エラーの表題（項目名称など）</summary>
        Public ReadOnly Property ErrorTitle As String = ""

        ''' <summary>エラーがある場合[ True ]</summary>
        Public ReadOnly Property IsError As Boolean
            Get
                Return _errorMessages.Count > 0
            End Get
        End Property

        ''' <summary>エラーを追加します</summary>
        Public Sub AddError(ByVal msg As String, ByVal title As String)
            _ErrorTitle = title
            _errorMessages.Add(msg)
        End Sub

        ''' <summary>種別を指定してエラーを追加します</summary>
        Public Sub AddError(ByVal msg As String, ByVal title As String, ByVal eType As ErrorTypeList)
            Me.ErrorType = eType
            Me.AddError(msg, title)
        End Sub

        ''' <summary>エラーメッセージを区切り文字で連結して返します</summary>
        Public Overloads Function ToString(ByVal separator As String) As String
            Return String.Join(separator, _errorMessages)
        End Function

    End Class

End Namespace

' Error message texts for missing target data and unreadable file data.
Namespace Consts
    Public Class MsgConsError
        Public Const NotFoundData As String = "対象データが存在しません。"
        Public Const NotFoundReadFileData As String = "指定されたファイルに読み取り可能なデータが存在しません。"
    End Class
End Namespace

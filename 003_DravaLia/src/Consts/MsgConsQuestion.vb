' Yes/no confirmation prompts, each two lines joined with vbNewLine. They are asked before
' running, adding, updating, deleting, printing, overwriting a file or changing settings.
Namespace Consts
    Public Class MsgConsQuestion
        Public Const Excute As String = "処理を開始します。" & vbNewLine & "実行してもよろしいですか？"
        Public Const DataAddNew As String = "新規登録を行います。" & vbNewLine & "実行してもよろしいですか？"
        Public Const DataUpdate As String = "更新を行います。" & vbNewLine & "実行してもよろしいですか？"
        Public Const DataDelete As String = "削除を行います。" & vbNewLine & "実行してもよろしいですか？"
        Public Const Print As String = "印刷を開始します。" & vbNewLine & "実行してもよろしいですか？"
        Public Const FileWrite As String = "指定されたファイルは既に存在します。" & vbNewLine & "上書きしてもよろしいですか？"
        ''' <summary>
        ''' The aliases repeat another constant's text, so editing DataUpdate, Excute or FileWrite
        ''' also changes DoYouWantToUpdate, Starting and MSGW071Q.
        ''' </summary>
        Public Const DoYouWantToUpdate As String = DataUpdate
        Public Const setUp As String = "設定を更新します。" & vbNewLine & "実行してもよろしいですか？"
        Public Const Starting As String = Excute
        Public Const MSGW071Q As String = FileWrite
    End Class
End Namespace

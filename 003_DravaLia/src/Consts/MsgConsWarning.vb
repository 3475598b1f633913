' Confirmation text asked before overwriting a file that already exists.
Namespace Consts
    Public Class MsgConsWarning
        Public Const FileOverWrite As String = "指定されたファイルは既に存在します。" & vbNewLine & "上書きしますか？"
    End Class
End Namespace

Namespace Entity
    ''' <summary>
    ''' ファイル選択ダイアログで最後に選んだファイル（XML に保存）
    ''' </summary>
    Public Class OpenFileDialogSaveEntity

        Public Property FilePath As String

    End Class
End Namespace

' Completion message texts; Success is an alias that reuses ExcuteComp's text.
Namespace Consts
    Public Class MsgConsInformation
        Public Const PrintComp As String = "印刷処理が完了しました。"
        Public Const ExcuteComp As String = "処理が正常に完了しました。"
        Public Const Success As String = ExcuteComp
    End Class
End Namespace

Namespace Consts.Status
    ''' <summary>
    ''' 名称：インポート情報
    ''' 機能：改行マーク
    ''' </summary>
    Public Class ImportInfo
        ''' <summary>
        ''' Stands for a line break in text. ShowTitle turns it into CR LF.
        ''' </summary>
        Public Const WORK_NEW_LINE_MARK As String = "<BR>"
    End Class
End Namespace

Namespace Consts.Status
''' <summary>
''' 取込を表す定数クラス
''' </summary>
''' <remarks></remarks>
Public Class ImportInfo
    ''' <summary>作業記録情報ディテール情報を改行する</summary>
    Public Const WORK_NEW_LINE_MARK As String = "<BR>"
End Class
End Namespace

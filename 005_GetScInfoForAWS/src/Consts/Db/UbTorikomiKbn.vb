Namespace Consts.Db
''' <summary>
''' 送り状自動生成取込区分定数
''' </summary>
Public Class UbTorikomiKbn
    ''' <summary> 未取込 </summary>
    Public Const MITORIKOMI As String = "0"
    ''' <summary> 取込済 </summary>
    Public Const TORIKOMIZUMI As String = "1"
    ''' <summary> 取込エラー </summary>
    Public Const TORIKOMIERR As String = "2"
    ''' <summary> キャンセル </summary>
    Public Const CANCELL As String = "9"
End Class
End Namespace

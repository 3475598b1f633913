Namespace Consts.AppSetting
''' <summary>
''' コマンドライン引数の定数クラスのバージョンアップ用
''' </summary>
''' <remarks></remarks>
Public Class CommandLineArgs
    ''' <summary>
    ''' Keyword texts that the command-line arguments are compared against.
    ''' </summary>
    Public Const BATCH As String = "BATCH"
    Public Const AUTO_RUN As String = "AUTO"
    Public Const VERCHK As String = "VERCHK"
End Class
End Namespace

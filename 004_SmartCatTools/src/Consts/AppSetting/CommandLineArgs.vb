' Holds the names of the launch parameters as string constants; every value except AUTO_RUN's
' matches its constant name.
Namespace Consts.AppSetting
    ''' <summary>
    ''' ファイル名：CommandLineArgs.vb
    ''' 機能：起動パラメータを格納する
    ''' </summary>
    Public Class CommandLineArgs
        ''' <summary>
        ''' The value is "AUTO", not "AUTO_RUN", so code that checks for this parameter must compare
        ''' against the constant, not the name.
        ''' </summary>
        Public Const AUTO_RUN As String = "AUTO"

        Public Const MODE As String = "MODE"

        Public Const KAISHA_CD As String = "KAISHA_CD"

        Public Const SHAIN_CD As String = "SHAIN_CD"

        Public Const TERM_ID As String = "TERM_ID"

        Public Const BATCH As String = "BATCH"

        Public Const EXPORT As String = "EXPORT"

        Public Const DIR As String = "DIR"

        Public Const FILE As String = "FILE"

        Public Const SYUKA_DATE As String = "SYUKA_DATE"

        Public Const LOG_SEQ As String = "LOG_SEQ"

        Public Const SYUKA_KYOTEN As String = "SYUKA_KYOTEN"
    End Class
End Namespace

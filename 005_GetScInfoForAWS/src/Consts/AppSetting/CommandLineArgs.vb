' Names the command-line option keys as upper-case string constants: run switches, identifying
' codes, an output directory and file, a shipping date and a log sequence.
Namespace Consts.AppSetting
''' <summary>
''' Holds constants only, with no parsing logic.
''' </summary>
Public Class CommandLineArgs
    '自動実行オプション
    Public Const AUTO_RUN As String = "AUTO"
    '処理モード
    Public Const MODE As String = "MODE"
    '会社コード
    Public Const KAISHA_CD As String = "KAISHA_CD"
    '社員コード
    Public Const SHAIN_CD As String = "SHAIN_CD"
    '端末ID
    Public Const TERM_ID As String = "TERM_ID"
    '一括実行フラグ
    Public Const BATCH As String = "BATCH"
    'エクスポート実行
    Public Const EXPORT As String = "EXPORT"
    '格納ディレクトリ
    Public Const DIR As String = "DIR"
    '出力ファイル名
    Public Const FILE As String = "FILE"
    '出荷日
    Public Const SYUKA_DATE As String = "SYUKA_DATE"
    'ログシーケンス
    Public Const LOG_SEQ As String = "LOG_SEQ"

End Class
End Namespace

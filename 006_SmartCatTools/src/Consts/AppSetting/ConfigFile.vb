Namespace Consts.AppSetting
''' <summary>
''' 設定ファイルパス定数のバージョンアップ用
''' </summary>
''' <remarks>設定ファイルは親子関係なので注意</remarks>
Public Class ConfigFile
    ''' <summary>システム設定ファイル</summary>
    Public Const SYSTEM_CONFIG_FILE As String = "Smartcat.Config.xml"
    ''' <summary>プロキシ設定ファイル</summary>
    Public Const PROXY_CONFIG_FILE As String = "ProxySetting.Config.xml"
    ''' <summary>AWS S3キーファイル</summary>
    Public Const AWS_S3_KEY_FILE As String = "AwsS3Key.config.xml"
    ''' <summary>AWS S3設定ファイル</summary>
    Public Const AWS_S3_CONFIG_FILE As String = "AwsS3Setting.Config.xml"
    ''' <summary>ロガー設定ファイル</summary>
    Public Const LOGGER_CONFIG_FILE As String = "LogWriter.Config.xml"
    ''' <summary>DB設定ファイル</summary>
    Public Const DB_CONFIG_FILE As String = "connect2.txt"
    ''' <summary>DB設定ファイル(ストアードプロシージャ実行用)</summary>
    Public Const DB_CONFIG_FILE_SP As String = "connect2sp.txt"
End Class
End Namespace

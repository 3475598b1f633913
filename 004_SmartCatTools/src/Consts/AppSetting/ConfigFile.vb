' Gathers the fixed file names of the XML settings files the tool uses (system, proxy, notice URL
' and logger), plus two notice ID strings. All are compile-time constants with no logic.
Namespace Consts.AppSetting
    ''' <summary>
    ''' Members are Const, so their values are copied into each calling assembly at compile time;
    ''' changing one means rebuilding every project that uses it.
    ''' </summary>
    Public Class ConfigFile

        '=================================================
        '   共通
        '=================================================
        ''' <summary>システム環境設定ファイル名</summary>
        Public Const SYSTEM_CONFIG_FILE As String = "Smartcat.Config.xml"

        ''' <summary>プロキシ設定ファイル名</summary>
        Public Const PROXY_CONFIG_FILE As String = "ProxySetting.Config.xml"

        ''' <summary>URL設定ファイル名</summary>
        Public Const URL_CONFIG_FILE As String = "noticeURL.config.xml"

        ''' <summary>重要通知ID</summary>
        Public Const GaldenexHdImpUrl As String = "GaldenexHdImpNotie"

        ''' <summary>スマキャット通知ID</summary>
        Public Const SmartCatUrl As String = "SmartCatNotie"

        ''' <summary>ログ設定ファイル名</summary>
        Public Const LOGGER_CONFIG_FILE As String = "LogWriter.Config.xml"
    End Class
End Namespace

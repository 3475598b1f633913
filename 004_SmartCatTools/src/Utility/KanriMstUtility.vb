Imports System.Configuration
Imports System.IO
Imports System.Xml.Serialization
Imports SmartCatTools.Consts.AppSetting
Imports SmartCatTools.Entity.WorkEntity

Namespace Utility
''' <summary>
''' 設定ファイル（アプリケーション設定・お知らせＵＲＬ・プロキシ設定）の読込を行います。
''' </summary>
Public Class KanriMstUtility

    ''' <summary>
    ''' 設定ファイルを読み込みます。読込に失敗した場合は Nothing を返します。
    ''' </summary>
    Public Shared Function ReadConfigFile(ByVal sharedInfo As MyApplication.SharedInformation) As WkEntityConfigFile
        Dim config As New WkEntityConfigFile
        Try
            'アプリケーション設定ファイル（NoticeForSmartCat.exe.config）
            Dim map As New ExeConfigurationFileMap With {.ExeConfigFilename = sharedInfo.GetAppConfigFilePath(sharedInfo.ConfigFileName)}
            Dim settings As KeyValueConfigurationCollection = ConfigurationManager.OpenMappedExeConfiguration(map, ConfigurationUserLevel.None).AppSettings.Settings
            config.TutiFlag = settings("TutiFlag").Value
            config.YokujituTutiOff = If(settings("YokujituTutiOff").Value, String.Empty)
            config.LastCheckTime = settings("LastCheckTime").Value
            config.GaldenexHdFileLastWriteTime = settings("GaldenexHdFileLastWriteTime").Value
            config.SmartCatFileLastWriteTime = settings("SmartCatFileLastWriteTime").Value
            config.PathUserSetting = settings("PathUserSetting").Value
            config.WebRequestTimeOut = CInt(settings("WebRequestTimeOut").Value)

            'お知らせＵＲＬ設定ファイル
            Dim urlList As WkEntityNoticeURLList
            Using fs As New FileStream(sharedInfo.GetAppConfigFilePath(ConfigFile.URL_CONFIG_FILE), FileMode.Open, FileAccess.Read)
                urlList = CType(New XmlSerializer(GetType(WkEntityNoticeURLList)).Deserialize(fs), WkEntityNoticeURLList)
            End Using
            Dim urls As List(Of WkEntityNoticeURL) = urlList.RetImpDefine()
            If urls IsNot Nothing Then
                config.GaldenexHdNoticeURL = urls.FirstOrDefault(Function(x) x.Key = ConfigFile.GaldenexHdImpUrl)
                config.SmartCatNoticeURL = urls.FirstOrDefault(Function(x) x.Key = ConfigFile.SmartCatUrl)
            End If

            'プロキシ設定ファイル（パスワードは復号して保持する）
            Using fs As New FileStream(sharedInfo.GetProxyConfigFilePath(ConfigFile.PROXY_CONFIG_FILE), FileMode.Open, FileAccess.Read)
                config.ProxySetting = CType(New XmlSerializer(GetType(WkEntityProxySettingFile)).Deserialize(fs), WkEntityProxySettingFile)
            End Using
            config.ProxySetting.ProxyPassword = config.ProxySetting.GetProxyPassword

        Catch ex As Exception
            LorvaNex.LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(ex, "設定ファイルの読み込みに失敗しました。"))
            Return Nothing
        End Try

        Return config
    End Function

End Class
End Namespace

Imports System.Configuration
Imports System.IO
Imports System.Net
Imports SmartCatTools.Consts.Db
Imports SmartCatTools.Entity.BoundaryEntity
Imports SmartCatTools.Entity.DatabaseEntity
Imports SmartCatTools.Entity.WorkEntity
Imports SmartCatTools.Manager.DatabaseEntityManager
Imports SmartCatTools.MyApplication

Namespace Utility
    ''' <summary>
    ''' アプリケーションの設定（アプリケーション構成ファイル・ユーザー設定・XML設定ファイル・汎用マスタ）を読み込みます。
    ''' </summary>
    Public Class AppSettingInfoUtility

        ''' <summary>アプリケーション構成ファイル(appSettings)のユーザー設定フォルダのキー</summary>
        Private Const KEY_PATH_USER_SETTING As String = "PathUserSetting"

        ''' <summary>
        ''' アプリケーション構成ファイルとユーザー設定（スマートCatのフォルダ・次回確認日）を読み込みます。
        ''' </summary>
        ''' <param name="sharedInfo">共有情報（AppConfig に読み込んだ内容を設定します）</param>
        ''' <returns>設定内容（読み込めない場合は Nothing）</returns>
        Public Shared Function ReadAppConfigFile(ByVal sharedInfo As SharedInformation) As WkEntityAppConfigFile
            Try
                Dim appConfig As New WkEntityAppConfigFile
                appConfig.PathUserSetting = If(ConfigurationManager.AppSettings(KEY_PATH_USER_SETTING), String.Empty)
                appConfig.PathScAplication = My.Settings.ScApath
                appConfig.PathScUserSetting = My.Settings.ScDpath
                appConfig.NextConfirmDate = My.Settings.NextConfirmDate
                sharedInfo.AppConfig = appConfig
                Return appConfig
            Catch ex As Exception
                LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' プロキシ設定・AWS設定・AWSキーの各XML設定ファイルを読み込みます（暗号化された値は各エンティティが復号します）。
        ''' 読み込めないファイルの設定は Nothing のままとなり、IsNullOrEmptyCheck でエラーとなります。
        ''' </summary>
        ''' <param name="sharedInfo">共有情報</param>
        ''' <param name="showMsg">True:画面表示ON False:画面表示OFF</param>
        Public Shared Sub LoadAppSettingXML(ByVal sharedInfo As SharedInformation, ByVal showMsg As Boolean)
            sharedInfo.ProxySetting = ReadSettingXml(Of WkEntityProxySettingFile)(sharedInfo.GetProxyConfigFilePath())
            sharedInfo.AwsS3Setting = ReadSettingXml(Of WkEntityAwsS3SettingFile)(sharedInfo.GetAwsS3ConfigFilePath())
            sharedInfo.AwsS3Key = ReadSettingXml(Of WkEntityAwsS3KeyFile)(sharedInfo.GetAwsS3KeyFilePath())
        End Sub

        ''' <summary>
        ''' 汎用マスタにバージョンアップで使う行（端末のバージョン・排他用レコード）がない場合に追加します。
        ''' 端末のバージョンはサーバーのバージョンで初期化します。
        ''' </summary>
        ''' <param name="sharedInfo">共有情報</param>
        ''' <param name="showMsg">True:画面表示ON False:画面表示OFF</param>
        Public Shared Sub InitializeHanyoMast(ByVal sharedInfo As SharedInformation, ByVal showMsg As Boolean)
            If sharedInfo.IsLoadError OrElse sharedInfo.MyDatabase Is Nothing Then
                Return
            End If
            Try
                Dim dao As New MHanyoMDbManager(Of MHanyoMDbEntity)(sharedInfo)
                Dim addList As New List(Of MHanyoMDbEntity)
                Dim sysDateTime As String = sharedInfo.MyDatabase.GetSysDateTime(True)

                '端末のバージョン
                Dim versionList As List(Of MHanyoMDbEntity) = dao.ReadEntityKey(HanyoCode.VERUP_SYS_VERSION, False)
                Dim serverVersion As MHanyoMDbEntity = versionList.Where(Function(x) x.Key1Char = "1").FirstOrDefault()
                If serverVersion IsNot Nothing AndAlso
                   Not versionList.Any(Function(x) x.Key1Char = "2" AndAlso UCase(x.Key2Char) = GetHostName()) Then
                    addList.Add(New MHanyoMDbEntity With {
                        .HanyoCode = HanyoCode.VERUP_SYS_VERSION,
                        .HanyoKey = versionList.Max(Function(x) x.HanyoKey) + 1,
                        .AddDateTime = sysDateTime,
                        .UpdDateTime = sysDateTime,
                        .Key1Char = "2",
                        .Key2Char = GetHostName(),
                        .Naiyo1Char = serverVersion.Naiyo1Char,
                        .Naiyo2Char = serverVersion.Naiyo2Char
                    })
                End If

                '排他用レコード
                If dao.ReadEntityKey(HanyoCode.VERUP_LOCK_REC, False).Count = 0 Then
                    addList.Add(New MHanyoMDbEntity With {
                        .HanyoCode = HanyoCode.VERUP_LOCK_REC,
                        .HanyoKey = 1,
                        .AddDateTime = sysDateTime,
                        .UpdDateTime = sysDateTime
                    })
                End If

                If addList.Count > 0 Then
                    dao.InsertEntityList(addList)
                    LogMessageUtility.InfoLineMessage("汎用マスタの初期設定を行いました。件数：" & addList.Count.ToString(), False)
                End If
            Catch ex As Exception
                sharedInfo.IsLoadError = True
                LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
                LogMessageUtility.ErrorMessage("汎用マスタの初期設定に失敗しました。", showMsg)
            End Try
        End Sub

        ''' <summary>
        ''' アプリケーションの設定（汎用マスタの値・端末情報・スマートCat実行ファイルのバージョン）を取得します。
        ''' </summary>
        ''' <param name="sharedInfo">共有情報</param>
        ''' <param name="showMsg">True:画面表示ON False:画面表示OFF</param>
        ''' <returns>アプリケーションの設定（取得できない値は既定値のまま）</returns>
        Public Shared Function GetAppSettingInfo(ByVal sharedInfo As SharedInformation, ByVal showMsg As Boolean) As BnEntityAppSettingInfo
            Dim appSettings As New BnEntityAppSettingInfo
            Try
                appSettings.HostName = GetHostName()
                appSettings.HostIpAddress = GetHostIpAddress()

                'スマートCat実行ファイルのバージョン
                If File.Exists(sharedInfo.GetScApplicationFile()) Then
                    appSettings.ScExeVersion = FileVersionInfo.GetVersionInfo(sharedInfo.GetScApplicationFile())
                End If

                '汎用マスタの設定値
                If sharedInfo.MyDatabase IsNot Nothing Then
                    Dim dao As New MHanyoMDbManager(Of MHanyoMDbEntity)(sharedInfo)
                    Dim nextDays As String = ReadHanyoValue(dao, HanyoCode.VERUP_NEXT_DAYS)
                    If IsNumeric(nextDays) Then
                        appSettings.NextDays = CDec(nextDays)
                    End If
                    Dim useCustomize As String = ReadHanyoValue(dao, HanyoCode.VERUP_USE_CUSTOMIEZE)
                    If Not String.IsNullOrEmpty(useCustomize) Then
                        appSettings.UseCustomize = useCustomize
                    End If
                    appSettings.SupportKanriBango = ReadHanyoValue(dao, HanyoCode.SUPPORT_KANRI_BANGO)
                End If
            Catch ex As Exception
                sharedInfo.IsLoadError = True
                LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
                LogMessageUtility.ErrorMessage("アプリケーションの設定が取得できませんでした。", showMsg)
            End Try
            Return appSettings
        End Function

        ''' <summary>
        ''' スマートCatの設定ファイル(Smartcat.Config.xml)を読み込みます。
        ''' </summary>
        ''' <param name="sharedInfo">共有情報（PathScAplication のフォルダから読みます）</param>
        ''' <returns>設定内容（ファイルがない・読み込めない場合は Nothing）</returns>
        Public Shared Function ReadScConfigFile(ByVal sharedInfo As SharedInformation) As WkEntityConfigFile
            Return ReadSettingXml(Of WkEntityConfigFile)(sharedInfo.GetScAppConfigFilePath())
        End Function

        ''' <summary>
        ''' XML設定ファイルを読み込みます。
        ''' </summary>
        Private Shared Function ReadSettingXml(Of T)(ByVal filePath As String) As T
            Try
                If File.Exists(filePath) Then
                    Return CType(DravaLia.Utility.SharedIO.XmlDeSerialize(filePath, GetType(T)), T)
                End If
                LogMessageUtility.ErrorLineMessage("設定ファイルがありません。PATH:" & filePath, False)
            Catch ex As Exception
                LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, "PATH:" & filePath & Environment.NewLine), False)
            End Try
            Return Nothing
        End Function

        ''' <summary>
        ''' 汎用マスタの値（先頭行の内容１）を取得します。
        ''' </summary>
        Private Shared Function ReadHanyoValue(ByVal dao As MHanyoMDbManager(Of MHanyoMDbEntity), ByVal hanyoCode As String) As String
            Dim entity As MHanyoMDbEntity = dao.ReadEntityKey(hanyoCode, False).FirstOrDefault()
            If entity Is Nothing Then
                Return String.Empty
            End If
            Return entity.Naiyo1Char
        End Function

        ''' <summary>
        ''' 端末名（汎用マスタの端末バージョンのキー２と大文字で比較します）
        ''' </summary>
        Private Shared Function GetHostName() As String
            Return Environment.MachineName.ToUpper()
        End Function

        ''' <summary>
        ''' 端末のIPv4アドレス（取得できない場合は空文字）
        ''' </summary>
        Private Shared Function GetHostIpAddress() As String
            Dim address As IPAddress = Dns.GetHostAddresses(Dns.GetHostName()).
                FirstOrDefault(Function(x) x.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork)
            If address Is Nothing Then
                Return String.Empty
            End If
            Return address.ToString()
        End Function

    End Class
End Namespace

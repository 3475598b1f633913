' Starts the application. It fixes the thread culture to ja-JP with the Gregorian calendar, writes
' a start log, refuses a second instance, then builds SharedInformation, checks that the config
' files exist and loads them. It then creates working folders and validates the command line and
' settings before handing SharedInformation to the main form. Any command-line argument switches
' to silent mode, where warnings go only to the log. Most failed checks end the process; a failed
' folder setup, and incomplete proxy settings in an interactive start, only mark IsLoadError and
' the form still opens. The order matters because later paths depend on PathUserSetting from the
' config.
Imports System.IO
Imports System.Threading
Imports System.Globalization

Module MainModule
    Sub Main()
        ' Setting the calendar explicitly keeps date strings, such as the yyyyMMdd comparison
        ' below, in the Gregorian calendar.
        Dim ci As CultureInfo = CultureInfo.CreateSpecificCulture("ja-JP")
        ci.DateTimeFormat.Calendar = New GregorianCalendar()
        Thread.CurrentThread.CurrentCulture = ci

        ' Startup logging is required: if the log cannot be written, the process stops with exit
        ' code -1 before anything else runs.
        Try
            '起動パラメータ追加
            Dim ht = LorvaNex.LogWriterUtility.LogAdd("バージョン", DravaLia.Utility.SharedApplication.GetVersionForAssembly(), Nothing)
            LorvaNex.LogWriterUtility.LogInfo(String.Concat(My.Application.Info.Title, " 起動処理を開始しました。"), ht)
        Catch ex As Exception
            DravaLia.Forms.MessageBoxExBase.ShowError("ログ出力に失敗するため起動できません。")
            Environment.Exit(-1)
            End
        End Try

        ' The count includes the current process, so any value above 1 means another copy with the
        ' same executable name is running.
        If Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1 Then
            DravaLia.Forms.MessageBoxExBase.ShowWarning(String.Concat("既に ", My.Application.Info.Title, " が起動しています。"))
            Application.Exit()
            End
        End If

        Dim sysAuto As String = "0"
        Dim cmdLineArgs() As String = Environment.GetCommandLineArgs()
        ' Any argument, valid or not, turns off message boxes; unknown options are rejected later
        ' by CheckComandLine.
        Dim errMsgOutput As Boolean = True
        If cmdLineArgs.Length > 1 Then
            errMsgOutput = False
        End If

        '共通情報の作成
        Dim sharedInfo As MyApplication.SharedInformation = New MyApplication.SharedInformation
        '例外処理クラスの作成
        sharedInfo.MyExHandler = New Errors.ExceptionHandlerEx()
        '例外処理クラスの共有
        sharedInfo.MyExHandler.IsExportLog = True
        ' The error log path is fixed here from the default data root, because PathUserSetting
        ' from the config is applied only after the settings are loaded below.
        sharedInfo.MyExHandler.LogFilePath = sharedInfo.GetAppDataRoot & "\NorrotoSystemError.log"
        '設定ファイルの存在確認
        If IsConfigFile(sharedInfo, errMsgOutput) = False Then
            LorvaNex.LogWriterUtility.LogLineError(String.Concat(My.Application.Info.Title, " エラー終了しました。"))
            Environment.Exit(-1)
        End If

        '設定ファイルの読込
        LorvaNex.LogWriterUtility.LogLineInfo("設定ファイルの読み込み")
        ' A Nothing result means the read failed. The notice URL and proxy properties used further
        ' down read through AppSettings and need it to be set.
        sharedInfo.AppSettings = Utility.KanriMstUtility.ReadConfigFile(sharedInfo)
        If sharedInfo.AppSettings Is Nothing Then
            '設定ファイルの読み込みエラーの場合
            If errMsgOutput Then
                DravaLia.Forms.MessageBoxExBase.ShowWarning("設定ファイルの読み込みに失敗しました。")
            End If
            LorvaNex.LogWriterUtility.LogLineError(String.Concat(My.Application.Info.Title, " エラー終了しました。"))
            Environment.Exit(-1)
        End If
        ' Only a non-empty configured path replaces the default data root. This must happen before
        ' FirstAppSetup so folders are created under the configured root.
        If String.IsNullOrEmpty(sharedInfo.AppSettings.PathUserSetting) = False Then
            sharedInfo.PathUserSetting = sharedInfo.AppSettings.PathUserSetting
        End If

        '必要なフォルダの作成処理
        FirstAppSetup(sharedInfo)

        '外観スタイルを有効化する
        Application.EnableVisualStyles()

        'コマンドライン引数等
        LorvaNex.LogWriterUtility.LogLineInfo("コマンドライン引数の確認")
        If CheckComandLine(cmdLineArgs, sysAuto) = False Then
            LorvaNex.LogWriterUtility.LogLineError(String.Concat(My.Application.Info.Title, " エラー終了しました。"))
            Environment.Exit(-1)
            End
        End If
        ' Here the argument can only be AUTO, since CheckComandLine already exited on anything
        ' else. An AUTO run stops quietly when TutiFlag is "0" or when YokujituTutiOff equals
        ' today's date in yyyyMMdd form.
        If 1 < cmdLineArgs.Length Then
            Dim paramStr As String = cmdLineArgs(1).ToUpper
            Select Case paramStr
                Case "AUTO"
                    '通知オフのため終了
                    If sharedInfo.AppSettings.TutiFlag = "0" Then
                        LorvaNex.LogWriterUtility.LogLineInfo(String.Concat(My.Application.Info.Title, " 「通知オフ」のため終了しました。"))
                        Application.Exit()
                        End
                    End If
                    '翌日通知オフのため終了
                    Dim sYokuTutiOff As String = sharedInfo.AppSettings.YokujituTutiOff
                    If sYokuTutiOff.Length > 0 Then
                        If sYokuTutiOff = Now.ToString("yyyyMMdd") Then
                            LorvaNex.LogWriterUtility.LogLineInfo(String.Concat(My.Application.Info.Title, " 「翌日まで通知しない」のため終了しました。"))
                            Application.Exit()
                            End
                        End If
                    End If
                Case ""
                Case Else

            End Select

        End If

        'お知らせ接続情報チェック
        If NoticeConnectInfoCheck(sharedInfo) = False Then
            '未入力発見時に終了
            sharedInfo.IsLoadError = True
            ' Missing notice connection info always ends the run, interactive or not, after
            ' setting IsLoadError.
            LorvaNex.LogWriterUtility.LogLineError("お知らせ接続情報に未記入が存在します。確認してください。")
            If errMsgOutput Then
                DravaLia.Forms.MessageBoxExBase.ShowWarning("お知らせ接続情報が取得できませんでした。")
            End If
            Application.Exit()
            End
        End If

        '会社情報設定のnull及び空白入力チェック
        If IsNullOrEmptyCheck(sharedInfo) = False Then
            ' Incomplete proxy settings end only a run started with arguments; an interactive
            ' start keeps IsLoadError set and goes on to open the form.
            sharedInfo.IsLoadError = True
            LorvaNex.LogWriterUtility.LogLineError("設定ファイルに未記入が存在します。確認してください。")
            If errMsgOutput Then
                DravaLia.Forms.MessageBoxExBase.ShowWarning("設定ファイルに未記入が存在します。確認してください。")
            End If
            If cmdLineArgs.Length > 1 Then
                '未入力発見時に終了
                LorvaNex.LogWriterUtility.LogLineInfo(String.Concat(My.Application.Info.Title, " 設定ファイルに未記入が存在するため終了しました。"))
                Application.Exit()
                End
            End If
        End If

        ' SharedInfo and sysAuto ("1" for AUTO, otherwise "0") are assigned before Application.Run
        ' shows the form. Using disposes the form once its message loop ends.
        Using form As Bond750 = New Bond750()
            form.SharedInfo = sharedInfo
            form._sysAuto = sysAuto
            Application.Run(form)
        End Using
    End Sub

    ''' <summary>
    ''' 初回起動の準備を行います。
    ''' </summary>
    Private Sub FirstAppSetup(ByVal sharedInfo As MyApplication.SharedInformation)
        ' Folder creation errors are logged and flagged in IsLoadError rather than rethrown, so
        ' startup continues without the folders.
        Try
            LorvaNex.LogWriterUtility.LogLineInfo("初回起動の設定 開始")
            '入力・出力データの一時ディレクトリを作成する
            If Not Directory.Exists(sharedInfo.GetUserSettingPath) Then
                Directory.CreateDirectory(sharedInfo.GetUserSettingPath)
            End If
            If Not Directory.Exists(sharedInfo.GetNoticeWorkDirPath) Then
                Directory.CreateDirectory(sharedInfo.GetNoticeWorkDirPath)
            End If
            LorvaNex.LogWriterUtility.LogLineInfo("初回起動の設定 終了")
        Catch ex As IOException
            LorvaNex.LogWriterUtility.LogError(SmartCatTools.Utility.LogMessageUtility.GetBaseExceptionInfo(ex, ""))
            sharedInfo.IsLoadError = True
        Catch ex As Exception
            LorvaNex.LogWriterUtility.LogError(SmartCatTools.Utility.LogMessageUtility.GetBaseExceptionInfo(ex, ""))
            sharedInfo.IsLoadError = True
        End Try
    End Sub

    ''' <summary>
    ''' Accepts no argument, or AUTO in any letter case, which sets sysAuto to "1". Anything else is
    ''' logged and returns False, which makes Main exit with -1. Only the first argument after the
    ''' program path is examined.
    ''' </summary>
    Private Function CheckComandLine(ByRef cmdLineArgs As String(), ByRef sysAuto As String) As Boolean
        If cmdLineArgs.Length <= 1 Then Return True
        Select Case cmdLineArgs(1).ToUpper
            Case "AUTO"
                sysAuto = "1"
            Case Else
                LorvaNex.LogWriterUtility.LogLineError(String.Format("未定義のオプションが指定されました。VALUE：{0}", cmdLineArgs(1)))
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' 設定ファイルの存在確認を行います。
    ''' </summary>
    Private Function IsConfigFile(ByRef sharedInfo As MyApplication.SharedInformation, ByVal showMsg As Boolean) As Boolean
        ' Checks three files in order and stops at the first missing one: the main config beside
        ' the executable, ProxySetting.Config.xml in the parent of the executable's folder, and
        ' noticeURL.config.xml beside the executable. The log records the full path; the message
        ' box, shown only when showMsg is True, names just the file.
        If File.Exists(sharedInfo.GetAppConfigFilePath(sharedInfo.ConfigFileName)) = False Then
            If showMsg Then
                DravaLia.Forms.MessageBoxExBase.ShowWarning("設定ファイルが不足しているため、起動できません。（" + sharedInfo.ConfigFileName + "）")
            End If
            LorvaNex.LogWriterUtility.LogLineError(String.Format("設定ファイルが不足しているため、起動できません。File：{0}", sharedInfo.GetAppConfigFilePath(sharedInfo.ConfigFileName)))
            Return False
        End If
        If File.Exists(sharedInfo.GetProxyConfigFilePath("ProxySetting.Config.xml")) = False Then
            If showMsg Then
                DravaLia.Forms.MessageBoxExBase.ShowWarning("設定ファイルが不足しているため、起動できません。（ProxySetting.Config.xml）")
            End If
            LorvaNex.LogWriterUtility.LogLineError(String.Format("設定ファイルが不足しているため、起動できません。File：{0}", sharedInfo.GetProxyConfigFilePath("ProxySetting.Config.xml")))
            Return False
        End If
        If File.Exists(sharedInfo.GetAppConfigFilePath("noticeURL.config.xml")) = False Then
            If showMsg Then
                DravaLia.Forms.MessageBoxExBase.ShowWarning("設定ファイルが不足しているため、起動できません。（noticeURL.config.xml）")
            End If
            LorvaNex.LogWriterUtility.LogLineError(String.Format("設定ファイルが不足しているため、起動できません。File：{0}", sharedInfo.GetAppConfigFilePath("noticeURL.config.xml")))
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' 設定ファイルのnull及び空白入力チェックを行います。
    ''' </summary>
    Private Function IsNullOrEmptyCheck(ByVal sharedInfo As MyApplication.SharedInformation) As Boolean
        ' Proxy settings must exist. A user name and password are required only for Basic
        ' authentication, so other auth types pass with them empty.
        If sharedInfo.ProxySetting Is Nothing Then Return False

        If sharedInfo.ProxySetting.ProxyAuthType = Entity.WorkEntity.WkEntityProxySettingFile.eProxyAuthType.Basic Then
            If String.IsNullOrEmpty(sharedInfo.ProxySetting.ProxyUser) Then Return False
            If String.IsNullOrEmpty(sharedInfo.ProxySetting.ProxyPassword) Then Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' お知らせ通知の接続情報の存在を確認します
    ''' </summary>
    Private Function NoticeConnectInfoCheck(ByVal sharedInfo As MyApplication.SharedInformation) As Boolean
        'HD用
        If sharedInfo.GaldenexHdNoticeURL Is Nothing Then Return False
        ' Both notice entries need a non-null object with a URL and a file name; the first gap
        ' found returns False.
        If String.IsNullOrEmpty(sharedInfo.GaldenexHdNoticeURL.URL) Then Return False
        If String.IsNullOrEmpty(sharedInfo.GaldenexHdNoticeURL.FileName) Then Return False
        'ＳmartCat用
        If sharedInfo.SmartCatNoticeURL Is Nothing Then Return False
        If String.IsNullOrEmpty(sharedInfo.SmartCatNoticeURL.URL) Then Return False
        If String.IsNullOrEmpty(sharedInfo.SmartCatNoticeURL.FileName) Then Return False
        Return True
    End Function


End Module

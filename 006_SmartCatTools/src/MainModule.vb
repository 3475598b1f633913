' Starts the application, checks its environment, and then runs either the interactive login form
' or one of two batch jobs. Main parses the command line and loads the application config, then
' checks that the settings files exist. It prepares the work folders and opens the database, then
' loads and validates the XML settings, tests AWS S3 and checks the start conditions. Every step
' shares one SharedInformation object: a failure sets IsLoadError, which makes later steps skip
' themselves, and batch mode exits when it sees the flag. The order matters because ConnectAwsS3
' and CheckStartCondition both read the database and settings that earlier steps store.
Imports DravaLia.DataAccess.AbstractDataBaseManager
Imports DravaLia.Forms

''' <summary>
''' メインモジュール
''' </summary>
''' <remarks></remarks>
Friend Module MainModule

    ''' <summary>設定ファイルが不足しているエラーメッセージ</summary>
    Private Const NOT_FOUND_CONF_FILE As String = "設定ファイルが不足しているため、起動できません。"

    ''' <summary>DB接続チェックに失敗メッセージ</summary>
    Private Const ERR_DB_CONNECT As String = "DB接続処理で失敗しました。"

    ''' <summary>AWS_S3接続チェックに失敗メッセージ</summary>
    Private Const ERR_AWS_CONNECT As String = "AWS接続処理で問題が発生しました。AWS設定情報の確認をしてください。"

    ''' <summary>初期状態のサポート管理番号</summary>
    Private Const INIT_SUPPORT_KANRI_BANGO As String = "Sc_0000"

    ''' <summary>バックアップフォルダの最大世代数</summary>
    Private Const MAX_BAKCUP_FOLDERS As Integer = 2

    ''' <summary>スマートCat実行ファイル</summary>
    Private Const SC_APP_FILE As String = "SmartCat.exe"

    ''' <summary>メインエントリポイント</summary>
    <STAThread>
    Public Sub Main()

        'DateTimeのデフォルトカレンダーがJapaneseCalendarなので回避
        Dim cultureInfo As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CreateSpecificCulture("ja-JP")
        ' Only the current thread's formatting culture changes: dates format as ja-JP with
        ' Gregorian years, and CurrentUICulture is left as it was.
        cultureInfo.DateTimeFormat.Calendar = New System.Globalization.GregorianCalendar()
        System.Threading.Thread.CurrentThread.CurrentCulture = cultureInfo

        Try
            '起動メッセージ
            Utility.LogMessageUtility.InfoLineMessage(My.Application.Info.Title & " 起動処理開始しました。", False)

        Catch ex As Exception
            '旧コードの踏襲のため（ログの初期設定は完成している為、通常タイミングではログファイル名が取得できずNothingなので新たに作る）
            MessageBoxExBase.ShowError("ログ出力に失敗するため起動できません。")
            ' If even the first log write fails, the program cannot report anything later, so it
            ' stops here with a message box and exit code -1.
            Environment.Exit(-1)
        End Try

        '二重起動チェック
        If System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess().ProcessName).Length > 1 Then
            '複数起動
            Utility.LogMessageUtility.WarnMessage("既に " & My.Application.Info.Title & " が起動しています。", True)
            ' The count includes this process itself, because it matches every running process
            ' with the same name, so any value above one means another copy is already running.
            Environment.Exit(-1)
        End If

        ' Element 0 of GetCommandLineArgs is the program path, so the loops below start at index
        ' 1.
        Dim args As String() = Environment.GetCommandLineArgs()
        Dim cmdLineArgs As New Dictionary(Of String, String)
        ' Any argument at all switches message boxes off for the rest of startup, because batch
        ' runs must not stop for a dialog; errors still go to the log.
        Dim showMsg As Boolean = True

        If args.Length > 1 Then
            showMsg = False
        End If

        'コマンドライン引数を１つに連結
        If args.Length > 1 Then
            ' Each OS argument may itself hold several space-separated tokens, so a quoted
            ' "BATCH=AUTO X" yields two entries, BATCH→AUTO and X→"".
            For index As Integer = 1 To args.Length - 1
                'コマンドライン引数は（Name=Value）形式でスペース区切りで複数指定可能(Name=Valueの=とValueの記述は省略可能)
                'バッチモードの場合 起動モード Name：BATCH、Value：AUTO
                Dim cmds As String() = args(index).Split(New String() {" "}, StringSplitOptions.RemoveEmptyEntries)    'コマンドライン引数を配列にする
                For count As Integer = 0 To cmds.Count - 1
                    ' Only the first two parts of a split are used, so "A=B=C" stores A→B, and a
                    ' token with no "=" is stored with an empty value.
                    Dim nameValue As String() = cmds(count).Split(New String() {"="}, StringSplitOptions.None)  'コマンドライン引数（BATCH=AUTO）を名前と値で配列にする
                    If nameValue.Length < 2 Then
                        ' Dictionary.Add throws ArgumentException when the same name appears
                        ' twice, and no handler here catches it.
                        cmdLineArgs.Add(nameValue(0), String.Empty)
                    Else
                        cmdLineArgs.Add(nameValue(0), nameValue(1))
                    End If
                Next
            Next index
        End If

        ' An empty dictionary (normal start) passes, and so does any set that contains BATCH=AUTO
        ' or BATCH=VERCHK; anything else ends the program here.
        If CheckComandLine(cmdLineArgs) = False Then
            '未定義のオプションは起動不可
            '未定義のオプションが入ったらエラー終了
            Utility.LogMessageUtility.InfoLineMessage(My.Application.Info.Title & " エラー終了しました。", showMsg)
            Environment.Exit(-1)
        End If

        '共有情報設定
        Dim sharedInfo As New MyApplication.SharedInformation()
        ' The same SharedInformation instance is passed by reference through every later step and
        ' finally handed to the form, so later code sees every path and flag set here.
        sharedInfo.CmdLineArgs = cmdLineArgs
        sharedInfo.MyExHandler = New Errors.ExceptionHandlerEx()

        '設定ファイル等のロード
        Dim appConfig = Utility.AppSettingInfoUtility.ReadAppConfigFile(sharedInfo)
        ' Without the application config none of the paths below can be set, so startup stops at
        ' once.
        If appConfig Is Nothing Then
            Utility.LogMessageUtility.ErrorLineMessage("アプリケーション設定ファイルが読み込めませんでした。", showMsg)
            Environment.Exit(-1)
        Else
            'ユーザー設定ファイル
            If String.IsNullOrEmpty(appConfig.PathUserSetting) = False Then
                ' PathUserSetting is overwritten only when the config supplies a value, so an
                ' empty entry keeps whatever default SharedInformation already has.
                sharedInfo.PathUserSetting = appConfig.PathUserSetting
            End If
            'スマートCat 実行ファイル設定場所
            sharedInfo.PathScAplication = appConfig.PathScAplication
            'スマートCatユーザー設定データの格納場所
            sharedInfo.PathScUserSetting = appConfig.PathScUserSetting
        End If

        ' The exception handler writes its log under GetAppDataRoot, so it needs the config paths
        ' loaded just above.
        sharedInfo.MyExHandler.IsExportLog = True
        '至る所で参照されるため暫定
        sharedInfo.MyExHandler.LogFilePath = sharedInfo.GetAppDataRoot + "\NorrotoSystemError.log"

        '設定ファイルの存在チェック
        If IsConfigFile(sharedInfo, showMsg) = False Then
            ' IsConfigFile has already logged which file is missing.
            Environment.Exit(-1)
        End If

        '初回起動後の初期設定
        FirstAppSetup(sharedInfo, showMsg)

        ' Visual styles must be switched on before any form is created, which happens later inside
        ' this Using block.
        Windows.Forms.Application.EnableVisualStyles()

        ' The database manager stays open for the whole run, including the form or batch job, and
        ' is disposed only when they return.
        Using myDb As New DataAccess.MyDataBaseManager()

            Try
                '本処理終了とDB接続を結ぶ
                If myDb.MyOpen(sharedInfo, "") Then
                    ' MyDatabase is set only after a successful open; ConnectAwsS3 and
                    ' CheckStartCondition use a null value to tell that there is no database.
                    sharedInfo.MyDatabase = myDb
                Else
                    ' A failed open does not stop startup on its own; it only sets IsLoadError,
                    ' which later steps check.
                    sharedInfo.IsLoadError = True
                End If

            Catch ex As Exception
                '設定ファイル読み込み失敗を通知
                sharedInfo.IsLoadError = True
                ' The full exception goes only to the log, while the short fixed message is the
                ' one that may be shown to the user.
                Utility.LogMessageUtility.ErrorMessage(Utility.LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
                Utility.LogMessageUtility.ErrorMessage(ERR_DB_CONNECT, showMsg)
            End Try

            'ログ出力モード設定
            If LorvaNex.LogWriterUtility.GetLogLevel() = 0 Then

                ' Log level 0 (reported to the user as Debug) also turns on SQL logging into the
                ' same folder; for example, app.log gives app-SQL.log.
                Dim logFolder As String = LorvaNex.LogWriterUtility.GetLogFolder()
                Dim logFileName As String = LorvaNex.LogWriterUtility.GetLogFileName()
                ' Replace removes every ".log" in the name, not only the extension.
                myDb.SqlLogFileName = logFileName.Replace(".log", "") & "-SQL.log"
                myDb.SqlLogFilePath = logFolder
                myDb.SqlLogExportMode = SqlLogExportModeList.SqlLogExportCombine
                If showMsg Then MessageBoxExBase.ShowWarning("現在のログ出力レベルは『Debug』です。")

            Else
                ' At any other log level, SQL statements are not written.
                myDb.SqlLogExportMode = SqlLogExportModeList.SqlLogExportNone
            End If

            'XML設定ファイルのロード
            Utility.AppSettingInfoUtility.LoadAppSettingXML(sharedInfo, showMsg)

            '設定ファイルに記載漏れが発生している場合はここでエラーとする
            If IsNullOrEmptyCheck(sharedInfo) = False Then
                ' Setting IsLoadError here also makes ConnectAwsS3 skip its test and
                ' CheckStartCondition skip its checks.
                sharedInfo.IsLoadError = True
                Utility.LogMessageUtility.WarnLineMessage("設定ファイルに未記入が存在します。確認してください。", showMsg)
                'バッチモードの場合、エラー終了
                If sharedInfo.CmdLineArgs.ContainsKey("BATCH") Then
                    Utility.LogMessageUtility.InfoLineMessage(My.Application.Info.Title & " 設定ファイルに未記入が存在するため終了しました。", False)
                    ' A batch run cannot ask the user to fix settings, so it exits; the
                    ' interactive screen carries on with the flag set.
                    Environment.Exit(-1)
                End If
                '画面の場合、AWS接続テスト以外は処理は続行可能
            End If

            'AWS_S3の接続チェック
            ConnectAwsS3(sharedInfo, showMsg)

            '汎用マスタの初期設定（値がない場合に設定）
            '上記対応後は、不要のはず
            Utility.AppSettingInfoUtility.InitializeHanyoMast(sharedInfo, showMsg)

            'アプリケーションの設定取得
            sharedInfo.AppSettings = Utility.AppSettingInfoUtility.GetAppSettingInfo(sharedInfo, showMsg)

            '起動条件チェック
            If CheckStartCondition(sharedInfo, showMsg) = False Then
                ' CheckStartCondition has already logged and possibly shown the reason, so only
                ' the end message is written here.
                Utility.LogMessageUtility.InfoLineMessage(My.Application.Info.Title & " エラー終了しました。", False)
                Environment.Exit(-1)
            End If

            'AWS_S3の接続に失敗してた場合は、バッチでは起動できません。
            If sharedInfo.CmdLineArgs.ContainsKey("BATCH") Then
                ' This catches any earlier failure, whether from the database, the settings, AWS
                ' or the first-run setup, because they all end in this one flag.
                If sharedInfo.IsLoadError Then
                    Utility.LogMessageUtility.InfoLineMessage(My.Application.Info.Title & " エラー終了しました。", False)
                    Environment.Exit(-1)
                End If
            End If

            ' CheckComandLine guarantees that a non-empty dictionary holds BATCH=AUTO or
            ' BATCH=VERCHK, so these three branches cover every accepted start.
            If sharedInfo.CmdLineArgs.Count = 0 Then
                '通常起動モードの場合

                Using loginForm As New Bond740
                    loginForm.SharedInfo = sharedInfo
                    ' Application.Run blocks until the form closes, and only then is the database
                    ' disposed.
                    Windows.Forms.Application.Run(loginForm)
                End Using

            ElseIf sharedInfo.CmdLineArgs.ContainsKey("BATCH") AndAlso sharedInfo.CmdLineArgs("BATCH") = "AUTO" Then
                'バッチモードの場合

                Using batchExce As New Bond740()
                    batchExce.SharedInfo = sharedInfo
                    ' AutoRun runs without a message loop, so the batch job must finish inside
                    ' this call.
                    batchExce.AutoRun()
                End Using

                ' バージョンチェック
            ElseIf sharedInfo.CmdLineArgs.ContainsKey("BATCH") AndAlso sharedInfo.CmdLineArgs("BATCH") = "VERCHK" Then
                'バッチモードの場合

                Using batchExce As New Bond740()
                    batchExce.SharedInfo = sharedInfo
                    ' Same as AUTO mode, except VersionCheck runs instead of AutoRun.
                    batchExce.VersionCheck()
                End Using
            End If
        End Using
    End Sub

    ''' <summary>
    ''' 設定ファイルの存在チェックを行います。
    ''' </summary>
    ''' <param name="sharedInfo">共有情報</param>
    ''' <param name="showMsg">True:画面表示ON False:画面表示OFF</param>
    ''' <returns>True/False</returns>
    Private Function IsConfigFile(ByRef sharedInfo As MyApplication.SharedInformation, showMsg As Boolean) As Boolean

        'プロキシ設定ファイルの存在チェック
        If System.IO.File.Exists(sharedInfo.GetProxyConfigFilePath) = False Then
            ' The three files are checked in a fixed order, proxy then AWS setting then AWS key,
            ' and the first one missing stops the check, so only one file is reported per run.
            Utility.LogMessageUtility.ErrorLineMessage("設定ファイルが不足しているため、起動できません。（ProxySetting.Config.xml）", showMsg)
            Return False
        End If

        'AWS設定ファイルの存在チェック
        If System.IO.File.Exists(sharedInfo.GetAwsS3ConfigFilePath) = False Then
            Utility.LogMessageUtility.ErrorLineMessage("設定ファイルが不足しているため、起動できません。（AwsS3Setting.Config.xml）", showMsg)
            Return False
        End If

        'AWSキーファイルの存在チェック
        If System.IO.File.Exists(sharedInfo.GetAwsS3KeyFilePath) = False Then
            Utility.LogMessageUtility.ErrorLineMessage("設定ファイルが不足しているため、起動できません。（AwsS3Key.config.xml）", showMsg)
            Return False
        End If

        ' Only reached when all three files exist.
        Return True

    End Function

    ''' <summary>
    ''' 初回起動後の初期設定を行います。
    ''' </summary>
    ''' <param name="sharedInfo">共有情報</param>
    ''' <param name="showMsg">True:画面表示ON False:画面表示OFF</param>
    ''' <remarks></remarks>
    Private Sub FirstAppSetup(ByRef sharedInfo As MyApplication.SharedInformation, showMsg As Boolean)
        ' showMsgFlg is never changed, so each "showMsgFlg = Exists(...)" test below is simply
        ' true when the path exists.
        Dim showMsgFlg As Boolean = True
        Try

            ' Every exception inside this block is caught below, so a failure here sets
            ' IsLoadError and lets Main carry on.
            Utility.LogMessageUtility.InfoLineMessage("初回起動の設定 開始", False)

            'ユーザー設定フォルダのクリア処理
            Utility.LogMessageUtility.InfoLineMessage("ユーザー設定フォルダのクリア処理 PATH:" & sharedInfo.GetUserSettingPath(), False)
            ' Despite the log wording, this folder is only created when missing and its contents
            ' are left alone.
            If System.IO.Directory.Exists(sharedInfo.GetUserSettingPath()) = False Then
                System.IO.Directory.CreateDirectory(sharedInfo.GetUserSettingPath())
            End If

            'ダウンロードフォルダのクリア処理
            Utility.LogMessageUtility.InfoLineMessage("ダウンロードフォルダのクリア処理 PATH:" & sharedInfo.GetDownloadWorkDirPath(), False)
            If System.IO.Directory.Exists(sharedInfo.GetDownloadWorkDirPath()) = False Then
                System.IO.Directory.CreateDirectory(sharedInfo.GetDownloadWorkDirPath())
            Else
                ' When the download folder already exists, it is passed to
                ' FileIoUtility.DeleteFolder instead of being created.
                Utility.FileIoUtility.DeleteFolder(sharedInfo.GetDownloadWorkDirPath())
            End If

            'バックアップフォルダのクリア処理
            Utility.LogMessageUtility.InfoLineMessage("バックアップフォルダのクリア処理 PATH:" & sharedInfo.GetBackupWorkDirPath(), False)
            If System.IO.Directory.Exists(sharedInfo.GetBackupWorkDirPath) = False Then
                System.IO.Directory.CreateDirectory(sharedInfo.GetBackupWorkDirPath())
            End If

            'バックアップフォルダの世代クリア処理
            Utility.LogMessageUtility.InfoLineMessage("バックアップフォルダの世代クリア処理", False)
            ' Only the backup folder's direct subfolders count as generations.
            Dim dirs As String() = System.IO.Directory.GetDirectories(sharedInfo.GetBackupWorkDirPath())
            ' Extra folders are removed in ascending order of full path until MAX_BAKCUP_FOLDERS
            ' remain; for example, with 5 folders the three with the lowest-sorting names are
            ' deleted (5→4→3→2) and the loop stops.
            If dirs.Count > MAX_BAKCUP_FOLDERS Then
                Utility.LogMessageUtility.InfoLineMessage(String.Format("バックアップフォルダの世代数：{0}", dirs.Count.ToString), False)
                Dim dirCount As Integer = dirs.Count
                For Each item As String In dirs.OrderBy(Function(x As String)
                                                            Return x
                                                        End Function).Select(Function(x As String)
                                                                                 Return x
                                                                             End Function)
                    Utility.LogMessageUtility.InfoLineMessage(String.Format("バックアップフォルダの削除：{0}", item), False)
                    Utility.FileIoUtility.DeleteDirectory(item)
                    dirCount -= 1
                    If dirCount <= MAX_BAKCUP_FOLDERS Then
                        Exit For
                    End If
                Next
            End If

            '解凍先フォルダのクリア処理
            Utility.LogMessageUtility.InfoLineMessage("解凍先フォルダのクリア処理 PATH:" & sharedInfo.GetZipWorkDirPath(), False)
            If System.IO.Directory.Exists(sharedInfo.GetZipWorkDirPath) = False Then
                System.IO.Directory.CreateDirectory(sharedInfo.GetZipWorkDirPath)
            Else
                ' When the extraction folder already exists, it is passed to
                ' FileIoUtility.DeleteFolder; otherwise it is created.
                Utility.FileIoUtility.DeleteFolder(sharedInfo.GetZipWorkDirPath)
            End If

            Utility.LogMessageUtility.InfoLineMessage("スマートCat APATH:" & sharedInfo.PathScAplication, False)
            Utility.LogMessageUtility.InfoLineMessage("スマートCat DPATH:" & sharedInfo.PathScUserSetting, False)
            ' These start as the configured values and are replaced only when the configured
            ' application path turns out to be unusable.
            Dim sPathScAplication As String = sharedInfo.PathScAplication
            Dim sPathScUserSetting As String = sharedInfo.PathScUserSetting

            ' These are the fallback locations, tried in the order coded below when the configured
            ' paths are empty or invalid.
            Dim defPathScAplication As String = "C:\WelteVio\SmartCat3"
            Dim defPathScUserSetting As String = "C:\WelteVio\scUserData3"
            Dim newDefPathScAplication As String = DravaLia.Utility.SharedApplication.GetSpFolderLocalApplicationData() & "\GaldenexSystem\SmartCat4"
            Dim newDefPathScUserSetting As String = DravaLia.Utility.SharedApplication.GetSpFolderLocalApplicationData() & "\WelteVio\SmartCat4"
            Dim newScDefPathScUserSetting As String = "C:\WelteVio\scUserData4"

            'スマートCat設定項目（スマートCat実行ファイルパス）が未設定・設定あり且つファイルが存在しない場合
            If (String.IsNullOrEmpty(sharedInfo.PathScAplication) OrElse System.IO.File.Exists(sharedInfo.GetScApplicationFile()) = False) Then
                ' The newer location under local application data wins only when SC_APP_FILE
                ' actually exists there; otherwise the older fixed folder is used without checking
                ' it.
                If showMsgFlg = System.IO.File.Exists(System.IO.Path.Combine(newDefPathScAplication, SC_APP_FILE)) Then
                    '新デフォルトのインストール場所に実行ファイルあればパスを送付
                    sPathScAplication = newDefPathScAplication
                Else
                    '旧デフォルト
                    sPathScAplication = defPathScAplication
                End If
            End If

            ' VB reads this as (sPathScAplication = sharedInfo.PathScAplication) = False, so the
            ' block runs only when a new application path was chosen above.
            If sPathScAplication = sharedInfo.PathScAplication = False Then
                'スマートCat実行ファイルパス設定項目を更新する場合（初期設定時）
                sharedInfo.PathScAplication = sPathScAplication

                Utility.LogMessageUtility.InfoLineMessage("スマートCat APATH変更：" & sPathScAplication, False)
                'スマートCat設定ファイルを読み込む
                Dim wkEntityCfg As Entity.WorkEntity.WkEntityConfigFile = Utility.AppSettingInfoUtility.ReadScConfigFile(sharedInfo)

                'ユーザー設定ファイルパスの有効性確認
                If wkEntityCfg Is Nothing Then
                    ' Returning here skips the save below, so sharedInfo keeps the new application
                    ' path while My.Settings stays unchanged.
                    Utility.LogMessageUtility.ErrorLineMessage("スマートCat設定ファイルが読み込めませんでした。PATH:" & sharedInfo.GetScAppConfigFilePath(), showMsg)
                    Return
                Else
                    'スマートCatに設定されているデータフォルダが無効な場合
                    If String.IsNullOrEmpty(wkEntityCfg.PathUserSetting) OrElse Not System.IO.Directory.Exists(wkEntityCfg.PathUserSetting) Then
                        ' The data folder falls back in this order: scUserData4, then the local
                        ' application data folder, then the new application folder itself, and
                        ' finally scUserData3; each one is used only if it exists, except the
                        ' last, which is used without checking.
                        If showMsgFlg = System.IO.Directory.Exists(newScDefPathScUserSetting) Then
                            '新々デフォルト
                            sPathScUserSetting = newScDefPathScUserSetting
                        ElseIf showMsgFlg = System.IO.Directory.Exists(newDefPathScUserSetting) Then
                            '新デフォルト
                            sPathScUserSetting = newDefPathScUserSetting
                        ElseIf showMsgFlg = System.IO.Directory.Exists(newDefPathScAplication) Then
                            sPathScUserSetting = newDefPathScAplication
                        Else
                            '旧デフォルト
                            sPathScUserSetting = defPathScUserSetting
                        End If
                    Else
                        ' When the config file read from the new application path names a data
                        ' folder that exists, that folder is used as it is.
                        sPathScUserSetting = wkEntityCfg.PathUserSetting
                    End If
                End If

                Utility.LogMessageUtility.InfoLineMessage("スマートCat DPATH変更：" & sPathScUserSetting, False)
                ' Both paths are saved together, so the application and data folders stay in step
                ' in the stored user settings.
                My.Settings.ScApath = sPathScAplication
                My.Settings.ScDpath = sPathScUserSetting
                'ユーザー設定を保存する
                My.Settings.Save()
                ' Reload re-reads the stored values so that sharedInfo, set just below, gets
                ' exactly what was saved.
                My.Settings.Reload()

                sharedInfo.PathScAplication = My.Settings.ScApath                   'スマートCatアプリケーションパス
                sharedInfo.PathScUserSetting = My.Settings.ScDpath                  'DPath
            End If

            Utility.LogMessageUtility.InfoLineMessage("初回起動の設定 終了", False)

        Catch ioEx As IO.IOException
            ' IO and other exceptions are handled the same way: the error is logged, never shown,
            ' and only IsLoadError tells Main that setup failed.
            Utility.LogMessageUtility.ErrorMessage(Utility.LogMessageUtility.GetBaseExceptionInfo(ioEx, ""), False)
            sharedInfo.IsLoadError = True
            Return
        Catch ex As Exception
            Utility.LogMessageUtility.ErrorMessage(Utility.LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
            sharedInfo.IsLoadError = True
            Return
        End Try
    End Sub

    ''' <summary>
    ''' コマンドラインのオプションチェックを行います。
    ''' </summary>
    ''' <param name="cmdLineArgs">起動時コマンドラインオプション</param>
    ''' <returns></returns>
    Private Function CheckComandLine(ByRef cmdLineArgs As Dictionary(Of String, String)) As Boolean
        ' No arguments means a normal interactive start.
        If cmdLineArgs.Count = 0 Then
            '通常起動の場合
            Return True
        End If

        'バッチ起動の場合
        If cmdLineArgs.ContainsKey("BATCH") Then
            ' Once BATCH holds AUTO or VERCHK, any other names in the dictionary are accepted
            ' without checks.
            If cmdLineArgs("BATCH") = "AUTO" OrElse cmdLineArgs("BATCH") = "VERCHK" Then
                Return True
            End If
        End If

        '未定義のオプション
        For Each item As KeyValuePair(Of String, String) In cmdLineArgs
            ' Every entry is logged, including valid ones; for example, BATCH=TEST logs the pair
            ' BATCH/TEST and startup is refused.
            Utility.LogMessageUtility.ErrorMessage(String.Format("未定義のオプションが指定されました。KEY：{0} VALUE：{1}", item.Key, item.Value), False)
        Next

        ' Main exits with -1 when this is False.
        Return False
    End Function

    ''' <summary>
    ''' AWS_S3の接続チェックを行います。
    ''' </summary>
    Private Sub ConnectAwsS3(ByRef sharedInfo As MyApplication.SharedInformation, showMsg As Boolean)

        '既にエラー発生時、DBが取得できていない場合は実施しない。
        'エラー発生時は本処理終了とする。
        If sharedInfo.IsLoadError = False AndAlso sharedInfo.MyDatabase IsNot Nothing Then

            ' This only runs when no earlier step failed and the database opened, because the
            ' proxy and AWS settings it uses come from the loaded settings.
            Utility.LogMessageUtility.InfoLineMessage("AWS S3接続テスト 開始", False)

            Try

                'AWS接続チェック
                Dim awsConnection As New Sc_Aws.MyApplication.AwsConnection With {
                    .ProProxyAuthTypeCode = sharedInfo.ProxySetting.ProxyAuthType.ToString(),
                    .ProProxyUserName = sharedInfo.ProxySetting.ProxyUser,
                    .ProProxyPassword = sharedInfo.ProxySetting.GetProxyPassword,
                    .ProAccessKey = sharedInfo.AwsS3Key.GetAccessKey,
                    .ProSecretKey = sharedInfo.AwsS3Key.GetSecretKey,
                    .ProBucketName = sharedInfo.AwsS3Setting.BucketName,
                    .ProKey = sharedInfo.AwsS3Setting.KeyPrefix,
                    .BlnS3ClientDispose = False,
                    .BlnS3ClientChk = True
                 }

                ' Only the outcome of a failure is fixed here: the error is flagged and the
                ' connection is not stored.
                If awsConnection Is Nothing Then
                    sharedInfo.IsLoadError = True
                    Utility.LogMessageUtility.ErrorMessage(ERR_AWS_CONNECT, showMsg)
                    Return
                End If

                ' BlnS3ClientChk is set to True in the initializer and read back here; the code
                ' treats False as a failed connection check and logs ErrMsg.
                If awsConnection.BlnS3ClientChk = False Then
                    '接続エラーの場合
                    sharedInfo.IsLoadError = True
                    Utility.LogMessageUtility.ErrorMessage(awsConnection.ErrMsg, False)
                    Utility.LogMessageUtility.ErrorMessage(ERR_AWS_CONNECT, showMsg)
                    awsConnection = Nothing
                Else
                    ' Only a connection that passed the check is stored, so
                    ' sharedInfo.AwsConnection stays Nothing after any failure.
                    sharedInfo.AwsConnection = awsConnection
                    Utility.LogMessageUtility.InfoLineMessage("AWS S3接続テスト 正常", False)
                End If

            Catch ex As Exception

                Utility.LogMessageUtility.ErrorMessage(Utility.LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
                Utility.LogMessageUtility.ErrorMessage(ERR_AWS_CONNECT, showMsg)
                sharedInfo.IsLoadError = True
                Return

            Finally
                ' Finally writes the end log even when the Catch returns early.
                Utility.LogMessageUtility.InfoLineMessage("AWS S3接続テスト 終了", False)
            End Try

        Else
            ' A skipped test leaves AwsConnection unset, and the reason is already recorded by an
            ' earlier step.
            Utility.LogMessageUtility.InfoLineMessage("AWS S3接続テスト スキップ", False)
        End If

    End Sub

    ''' <summary>
    ''' 起動条件チェックを行います。
    ''' </summary>
    ''' <param name="sharedInfo">共有情報</param>
    ''' <param name="showMsg">True:画面表示ON False:画面表示OFF</param>
    ''' <returns>True/False</returns>
    Private Function CheckStartCondition(ByRef sharedInfo As MyApplication.SharedInformation, showMsg As Boolean) As Boolean
        Utility.LogMessageUtility.InfoLineMessage("起動条件チェック 開始", False)

        If sharedInfo.IsLoadError Then
            'エラー発生している場合は実施しません。
            Utility.LogMessageUtility.ErrorMessage("起動条件チェック スキップ", False)
            ' Returning True here does not let a failed run through: Main's batch check still
            ' exits on IsLoadError.
            Return True
        End If

        'バージョンチェック
        If sharedInfo.AppSettings.ScExeVersion IsNot Nothing Then
            ' Only the major part is compared; for example, 3.9.9 is rejected with the message
            ' "Version：3.9.9", while 4.0.0 passes.
            If sharedInfo.AppSettings.ScExeVersion.FileMajorPart < 4 Then
                '旧バージョン
                Dim version As String = String.Empty
                version = String.Format("Version：{0}.{1}.{2}", sharedInfo.AppSettings.ScExeVersion.FileMajorPart, sharedInfo.AppSettings.ScExeVersion.FileMinorPart, sharedInfo.AppSettings.ScExeVersion.FileBuildPart)
                Utility.LogMessageUtility.ErrorMessage("対象外のバージョンです。" & Environment.NewLine & version, showMsg)
                sharedInfo.IsLoadError = True
                Return False
            End If
        End If

        If sharedInfo.AppSettings.ScExeVersion IsNot Nothing AndAlso
            sharedInfo.AppSettings.ScExeVersion.FilePrivatePart <> 0 AndAlso
            sharedInfo.AppSettings.UseCustomize = "0" Then
            Utility.LogMessageUtility.ErrorMessage("スマートCatが標準版ではないため、利用出来ません。", showMsg)
            sharedInfo.IsLoadError = True
            Return False
        End If

        'DBあり起動の場合に、必要な情報が取得できていることをチェック
        If sharedInfo.MyDatabase IsNot Nothing Then
            '必須チェック項目
            'スマートCatパス情報は、他でチェック済みの為スキップ
            'SupportKanriBango（利用者にチェック実施）

            If String.IsNullOrEmpty(sharedInfo.AppSettings.SupportKanriBango) OrElse sharedInfo.AppSettings.SupportKanriBango.ToUpper() = INIT_SUPPORT_KANRI_BANGO.ToUpper() Then
                ' Both an empty number and the initial placeholder count as missing, compared
                ' case-insensitively, so "sc_0000" is rejected as well; this check runs only when
                ' a database is connected.
                Utility.LogMessageUtility.ErrorMessage("サポート管理番号が取得できませんでした。", showMsg)
                sharedInfo.IsLoadError = True
                Return False
            End If
        End If

        Utility.LogMessageUtility.InfoLineMessage("起動条件チェック 正常終了", False)
        Return True
    End Function

    ''' <summary>
    ''' AWS設定情報、プロキシ設定情報のNULL/Emptyをチェックします。
    ''' </summary>
    ''' <param name="sharedInfo">設定情報</param>
    Private Function IsNullOrEmptyCheck(sharedInfo As MyApplication.SharedInformation) As Boolean

        ' The checks run in a fixed order: AWS setting, AWS key, proxy, then the two paths. The
        ' first empty value returns False, so only one problem is logged per run.
        If sharedInfo.AwsS3Setting Is Nothing Then
            Utility.LogMessageUtility.ErrorLineMessage("AWS設定ファイルが読み込めませんでした。", False)
            Return False
        ElseIf String.IsNullOrEmpty(sharedInfo.AwsS3Setting.BucketName) Then
            Utility.LogMessageUtility.ErrorLineMessage("AWS設定情報 バケット名が空白です。", False)
            Return False
        ElseIf String.IsNullOrEmpty(sharedInfo.AwsS3Setting.KeyPrefix) Then
            Utility.LogMessageUtility.ErrorLineMessage("AWS設定情報 ダウンロードKeyが空白です。", False)
            Return False
        ElseIf sharedInfo.AwsS3Key Is Nothing Then
            Utility.LogMessageUtility.ErrorMessage("AWSキーファイル設定ファイルが読み込めませんでした。", False)
            Return False
        ElseIf String.IsNullOrEmpty(sharedInfo.AwsS3Key.AccessKey) Then
            Utility.LogMessageUtility.ErrorLineMessage("AWS設定情報 アクセスキーが空白です。", False)
            Return False
        ElseIf String.IsNullOrEmpty(sharedInfo.AwsS3Key.SecretKey) Then
            Utility.LogMessageUtility.ErrorLineMessage("AWS設定情報 シークレットキーが空白です。", False)
            Return False
        ElseIf sharedInfo.ProxySetting Is Nothing Then
            Utility.LogMessageUtility.ErrorLineMessage("プロキシ設定ファイルが読み込めませんでした。", False)
            Return False
        ElseIf sharedInfo.ProxySetting IsNot Nothing AndAlso sharedInfo.ProxySetting.ProxyAuthType = ProxySetting.ProxyAuthTypeList.TYPE_BASIC_AUTH Then
            'プロキシ認証ありの場合
            If String.IsNullOrEmpty(sharedInfo.ProxySetting.ProxyUser) Then
                Utility.LogMessageUtility.ErrorLineMessage("プロキシ認証ユーザー名が空白です。", False)
                Return False
            ElseIf String.IsNullOrEmpty(sharedInfo.ProxySetting.ProxyPassword) Then
                Utility.LogMessageUtility.ErrorLineMessage("プロキシ認証パスワードが空白です。", False)
                Return False
            End If
        End If

        'パス情報が足りない場合はエラーとする
        If String.IsNullOrEmpty(sharedInfo.PathScAplication) Then
            Utility.LogMessageUtility.ErrorLineMessage("スマートCatアプリケーションフォルダ(APath)が空白です。", False)
            Return False
        ElseIf System.IO.Directory.Exists(sharedInfo.PathScAplication) = False Then
            Utility.LogMessageUtility.ErrorMessage("設定されているスマートCatアプリケーションフォルダ(APath)が存在しません。" & vbCrLf & "PATH:" & sharedInfo.PathScAplication, False)
            Return False
        ElseIf System.IO.File.Exists(System.IO.Path.Combine(sharedInfo.PathScAplication, SC_APP_FILE)) = False Then
            Utility.LogMessageUtility.ErrorMessage("設定されているスマートCatアプリケーションフォルダ(APath)にスマートCat実行ファイルが存在しません。。" & vbCrLf & "PATH:" & sharedInfo.PathScAplication, False)
            Return False
        ElseIf String.IsNullOrEmpty(sharedInfo.PathScUserSetting) Then
            Utility.LogMessageUtility.ErrorLineMessage("スマートCatユーザ設定情報(DPath)が空白です。", False)
            Return False
        ElseIf System.IO.Directory.Exists(sharedInfo.PathScUserSetting) = False Then
            Utility.LogMessageUtility.ErrorMessage("設定されているスマートCatユーザ設定情報(DPath)が存在しません。" & vbCrLf & "PATH:" & sharedInfo.PathScUserSetting, False)
            Return False
        End If

        ' Reaching this point means every AWS, proxy and path value checked above is present.
        Return True

    End Function

End Module

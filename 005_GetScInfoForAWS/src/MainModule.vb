' Starts the AWS management-information collection tool. It fixes the thread culture, writes a
' startup log and refuses to run a second instance, then picks automatic or manual mode from the
' argument count and reads three XML settings files into one SharedInformation object. Each failed
' read or check sets errorFlag to "1" and shows the collected messages. Automatic mode then exits
' with code -1, while manual mode carries on and passes the flag to the Bond720 form. The blank
' and narrow-character checks read the entities back from SharedInformation, so they only run
' after all three are stored there and only while errorFlag is still "0"; Option Compare Text
' makes string comparisons in this module, such as errorFlag = "1", case-insensitive.
Option Compare Text
Imports LorvaNex
Imports System.Linq
Imports Norroto
Imports GetScInfoForAWS.Errors
Imports GetScInfoForAWS.Entity.WorkEntity
Imports System.IO
Imports System.Xml.Serialization
Imports System.Windows.Forms
Imports System.Globalization
Imports System.Threading
Module MainModule
    ''' <summary>
    ''' アプリケーションのメイン エントリ ポイントです。
    ''' </summary>
    ''' <remarks></remarks>
    <STAThread>
    Sub Main()
        '外部依存を避けるために、和暦ではなく西暦を指定する
        Dim ci As CultureInfo = CultureInfo.CreateSpecificCulture("ja-JP")
        ' Only the calendar of the ja-JP culture is swapped, so number and other date formatting
        ' stays Japanese; the change applies to this thread only.
        ci.DateTimeFormat.Calendar = New GregorianCalendar()
        Thread.CurrentThread.CurrentCulture = ci

        Dim sysAuto As String
        Dim sysMode As String
        Dim errorFlag As String

        ' Startup logging doubles as a check that the log writer works: if either call throws, an
        ' error dialog is shown and the process ends with exit code -1 before anything else runs.
        Try
            '起動ログ出力
            Dim param As Hashtable = LogWriterUtility.LogAdd("バージョン", DravaLia.Utility.SharedApplication.GetVersionForAssembly)
            LogWriterUtility.LogInfo("管理情報収集ツール（AWS）起動処理を開始しました。", param)
        Catch ex As Exception
            DravaLia.Forms.MessageBoxExBase.ShowError("ログ出力に失敗するため起動できません。")
            System.Environment.Exit(-1)
            End
        End Try

        '二重起動チェック
        If Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1 Then
            'すでに起動していると判断する
            DravaLia.Forms.MessageBoxExBase.ShowWarning("既にシステムが起動しています。")
            ' Reached when GetProcessesByName returns more than one process; the list includes
            ' this process itself, so one earlier instance gives a count of 2.
            LogWriterUtility.LogWarn("既にシステムが起動しています。")
            System.Windows.Forms.Application.Exit()
            End
        End If
        ''パラメーター
        sysAuto = "0"
        ' All three flags are strings compared against "0" and "1" rather than Booleans, and they
        ' are handed to the form unchanged.
        sysMode = "0"
        errorFlag = "0"
        LogWriterUtility.LogInfo("コマンドライン引数の確認")
        ' GetCommandLineArgs includes the executable path as element 0, so Count = 3 means exactly
        ' two arguments were given, which selects automatic mode (sysAuto "1"); any other count,
        ' including none, gives manual mode (sysMode "1"); the argument values themselves are
        ' never read here.
        If Environment.GetCommandLineArgs.Count = 3 Then
            sysAuto = "1"
            sysMode = "0"
        Else
            sysAuto = "0"
            sysMode = "1"
        End If

        Dim sharedInfo As MyApplication.SharedInformation = New MyApplication.SharedInformation()

        sharedInfo.MyExHandler = New ExceptionHandlerEx()

        '設定ファイル読込
        LogWriterUtility.LogInfo("設定ファイルを読み込み")

        ' sysDir is the folder of the executing assembly; the AWS and collection settings files
        ' are read from it, while the proxy settings file is read from its parent folder.
        Dim sysDir As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        ' msg gathers the error text of every settings file that fails, joined with CRLF; e.g. if
        ' the AWS and collection files fail but the proxy file reads, msg is the AWS message, a
        ' CRLF, then the collection message.
        Dim msg As String = ""  '設定ファイルエラーMSG格納用
        'AWS設定ファイル
        Dim awsS3ConfigFile As WkEntityAwsS3ConfigFile = New WkEntityAwsS3ConfigFile()
        ' Each of the three reads is attempted even if an earlier one failed, so all problems are
        ' reported together in one dialog.
        If Not ReadConfigFile(Path.Combine(sysDir, sharedInfo.AwsS3SettingFileName), awsS3ConfigFile) Then
            errorFlag = "1"
            Dim param As Hashtable = LogWriterUtility.LogAdd("設定ファイル取込エラー", awsS3ConfigFile.GetErrMsg)
            LogWriterUtility.LogWarn("設定ファイルエラー", param)
            msg &= awsS3ConfigFile.GetErrMsg
        End If
        'Proxy設定ファイル
        Dim proxyFile As WkEntityProxySettingFile = New WkEntityProxySettingFile()
        ' The overload is chosen by the entity type; on failure the message is read back through
        ' GetErrMsg from the same variable, which the ByRef parameter may already have replaced
        ' with a deserialized object.
        If Not ReadConfigFile(Path.Combine(Directory.GetParent(sysDir).ToString(), sharedInfo.ProxySettingFileName), proxyFile) Then
            errorFlag = "1"
            Dim param As Hashtable = LogWriterUtility.LogAdd("設定ファイル取込エラー", proxyFile.GetErrMsg)
            LogWriterUtility.LogWarn("設定ファイルエラー", param)
            If Not String.IsNullOrEmpty(msg) Then
                msg &= vbCrLf
            End If
            msg &= proxyFile.GetErrMsg
        End If
        '管理情報収集設定ファイル
        Dim scinfoFile As WkEntityScInfoConfigFile = New WkEntityScInfoConfigFile()
        If Not ReadConfigFile(Path.Combine(sysDir, sharedInfo.GetInfoAutoFileName), scinfoFile) Then
            errorFlag = "1"
            Dim param As Hashtable = LogWriterUtility.LogAdd("設定ファイル取込エラー", scinfoFile.GetErrMsg)
            LogWriterUtility.LogWarn("設定ファイルエラー", param)
            If Not String.IsNullOrEmpty(msg) Then
                msg &= vbCrLf
            End If
            msg &= scinfoFile.GetErrMsg
        End If
        ' In manual mode the dialog is shown and execution continues with the partly read
        ' entities; errorFlag "1" then skips the later checks and is passed on to the form.
        If errorFlag = "1" Then
            'エラーメッセージ出力
            '自動運転時は警告ダイアログを出すと運転が止まるため
            If sysAuto = "1" Then
                DravaLia.Forms.MessageBoxExBase.ShowError(msg & vbCrLf & "処理を終了します。")
                '中断終了
                System.Environment.Exit(-1)
            Else
                DravaLia.Forms.MessageBoxExBase.ShowError(msg)
            End If
        End If
        ' These stores must happen before the checks below, which read the entities back from
        ' sharedInfo rather than from the local variables.
        sharedInfo.SetWkEntityAwsS3ConfigFile = awsS3ConfigFile
        sharedInfo.SetWkEntityProxyFile = proxyFile
        sharedInfo.SetWkEntityScInfoConfigFile = scinfoFile

        '▼設定ファイルのNullまたは空白チェック（設定ファイルすべてOKならば次へ進む）
        If errorFlag = "0" Then
            ' Runs only when all three files were read; a blank required value sets errorFlag and,
            ' in automatic mode, ends the process after the dialog.
            If Not IsNullOrEmptyCheck(sharedInfo) Then
                errorFlag = "1"
                Dim param As Hashtable = LogWriterUtility.LogAdd("設定ファイル取込エラー", "設定ファイルに未記入が存在します")
                LogWriterUtility.LogWarn("設定ファイルエラー", param)
                DravaLia.Forms.MessageBoxExBase.ShowError("設定ファイルに未記入が存在します。確認してください。")
                '自動実行なら終了
                If sysAuto = "1" Then
                    '中断終了
                    System.Environment.Exit(-1)
                End If
            End If
        End If

        '▼設定ファイルの中身に半角英数字以外が混ざっているか（設定ファイルすべてOKならば次へ進む）
        If errorFlag = "0" Then
            ' Skipped if any earlier step failed, so at most one of these two check dialogs
            ' appears per run.
            If Not WarnChkNarrowCharCheck(sharedInfo) Then
                errorFlag = "1"
                Dim param As Hashtable = LogWriterUtility.LogAdd("設定ファイル取込エラー", "設定ファイルに半角文字以外が指定されています。")
                LogWriterUtility.LogWarn("設定ファイルエラー", param)
                DravaLia.Forms.MessageBoxExBase.ShowError("設定ファイルに半角文字以外が指定されています。確認してください。")
                '自動実行なら終了
                If sysAuto = "1" Then
                    '中断終了
                    System.Environment.Exit(-1)
                End If
            End If
        End If

        ' Turns on file logging in the exception handler assigned earlier, writing to
        ' NorrotoSystemError.log under the application data root; it is switched on only after the
        ' settings checks have run.
        sharedInfo.MyExHandler.IsExportLog = True
        sharedInfo.MyExHandler.LogFilePath = sharedInfo.GetAppDataRoot & "\NorrotoSystemError.log"

        System.Windows.Forms.Application.EnableVisualStyles()

        ' Exceptions escaping the form are logged as warnings; in automatic mode the process then
        ' exits with code -1.
        Try
            ' The form receives the three mode flags and the shared settings before
            ' Application.Run starts its message loop; Run returns when the form closes, and Using
            ' then disposes it.
            Using frmMain As Bond720 = New Bond720()
                frmMain._sysAuto = sysAuto
                frmMain._sysMode = sysMode
                frmMain._errorFlag = errorFlag
                frmMain.SharedInfo = sharedInfo
                System.Windows.Forms.Application.Run(frmMain)

            End Using
        Catch ex As Exception
            Dim retHash As Hashtable = LogWriterUtility.LogAdd("管理情報収集エラー", ex.Message)
            LogWriterUtility.LogWarn("管理情報収集エラー", retHash)
            If sysAuto = "1" Then
                '中断終了
                System.Environment.Exit(-1)
            End If
        End Try

    End Sub
    '設定ファイル（xml）の読込（AWS設定ファイル）
    Public Function ReadConfigFile(ByVal SettingFilePath As String,
                                    ByRef config As WkEntityAwsS3ConfigFile) As Boolean

        ' The bare file name is used only in error messages, so the user can tell which file
        ' failed.
        Dim shortFileName As String = System.IO.Path.GetFileName(SettingFilePath)
        ReadConfigFile = False

        Try
            ' A missing file is reported without throwing; the passed-in config object keeps its
            ' state and only receives the error message.
            If Not File.Exists(SettingFilePath) Then
                config.SetErrMsg = "AWS設定ファイルが存在しませんでした。環境を確認してください。[ " & shortFileName & " ]"
                Return False
            End If

            Dim settingFileXml As String = SettingFilePath
            ' XmlSerializer builds the entity from the XML; malformed XML or an unexpected root
            ' element raises InvalidOperationException, which the first Catch turns into the
            ' import error message.
            Dim sr As XmlSerializer = New XmlSerializer(GetType(WkEntityAwsS3ConfigFile))

            'ファイルを開く
            Using fs As System.IO.FileStream = New System.IO.FileStream(settingFileXml, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)

                'XMLファイルから読み込み、逆シリアル化する
                config = CType(sr.Deserialize(fs), WkEntityAwsS3ConfigFile)

            End Using

            ' AccessKey and SecretKey are replaced by the values GetAccessKey and GetSecretKey
            ' return for the loaded object; an exception here is caught below like a read failure.
            config.AccessKey = config.GetAccessKey
            config.SecretKey = config.GetSecretKey

        Catch ex As InvalidOperationException
            ' Bad XML content gets the import message, while every other exception, e.g. an I/O
            ' error opening the stream, gets the system-error message; both append the exception
            ' text after a CRLF.
            config.SetErrMsg = "AWS設定ファイルの取込でエラーが発生しました。[ " & shortFileName & " ]" & vbCrLf & ex.Message
            Return False
        Catch ex As Exception
            config.SetErrMsg = "AWS設定ファイルの取込でシステムエラーが発生しました。[ " & shortFileName & " ]" & vbCrLf & ex.Message
            Return False
        End Try

        'チェックOK
        Return True

    End Function
    '設定ファイル（xml）の読込（共通設定ファイル）
    Public Function ReadConfigFile(ByVal SettingFilePath As String,
                                    ByRef config As WkEntityProxySettingFile) As Boolean

        Dim shortFileName As String = System.IO.Path.GetFileName(SettingFilePath)
        ReadConfigFile = False

        Try
            ' Same sequence as the AWS overload; only the entity type, the message wording and the
            ' field set after loading differ.
            If Not File.Exists(SettingFilePath) Then
                config.SetErrMsg = "Proxy設定ファイルが存在しませんでした。環境を確認してください。[ " & shortFileName & " ]"
                Return False
            End If

            Dim settingFileXml As String = SettingFilePath
            Dim sr As XmlSerializer = New XmlSerializer(GetType(WkEntityProxySettingFile))

            'ファイルを開く
            Using fs As System.IO.FileStream = New System.IO.FileStream(settingFileXml, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)

                'XMLファイルから読み込み、逆シリアル化する
                config = CType(sr.Deserialize(fs), WkEntityProxySettingFile)

            End Using

            ' Only the proxy password is replaced from its getter; the user and auth type stay as
            ' deserialized.
            config.ProxyPassword = config.GetProxyPassword

        Catch ex As InvalidOperationException
            config.SetErrMsg = "Proxy設定ファイルの取込でエラーが発生しました。[ " & shortFileName & " ]" & vbCrLf & ex.Message
            Return False
        Catch ex As Exception
            config.SetErrMsg = "Proxy設定ファイルの取込でシステムエラーが発生しました。[ " & shortFileName & " ]" & vbCrLf & ex.Message
            Return False
        End Try

        'チェックOK
        Return True

    End Function
    '設定ファイル（xml）の読込（管理情報収集設定ファイル）
    Public Function ReadConfigFile(ByVal SettingFilePath As String,
                                    ByRef config As WkEntityScInfoConfigFile) As Boolean

        Dim shortFileName As String = System.IO.Path.GetFileName(SettingFilePath)
        ReadConfigFile = False

        Try
            If Not File.Exists(SettingFilePath) Then
                config.SetErrMsg = "管理情報収集設定ファイルが存在しませんでした。環境を確認してください。[ " & shortFileName & " ]"
                Return False
            End If

            Dim settingFileXml As String = SettingFilePath
            Dim sr As XmlSerializer = New XmlSerializer(GetType(WkEntityScInfoConfigFile))

            'ファイルを開く
            Using fs As System.IO.FileStream = New System.IO.FileStream(settingFileXml, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)

                'XMLファイルから読み込み、逆シリアル化する
                config = CType(sr.Deserialize(fs), WkEntityScInfoConfigFile)

            End Using

            ' For the collection settings, only DbPass is replaced by the result of GetDbPassword
            ' after loading.
            config.DbPass = config.GetDbPassword

        Catch ex As InvalidOperationException
            config.SetErrMsg = "管理情報収集設定ファイルの取込でエラーが発生しました。[ " & shortFileName & " ]" & vbCrLf & ex.Message
            Return False
        Catch ex As Exception
            config.SetErrMsg = "管理情報収集設定ファイルの取込でシステムエラーが発生しました。[ " & shortFileName & " ]" & vbCrLf & ex.Message
            Return False
        End Try

        'チェックOK
        Return True

    End Function
    '設定ファイルに未記入がないかチェック
    Private Function IsNullOrEmptyCheck(ByVal sharedInfo As MyApplication.SharedInformation) As Boolean

        ' Returns False at the first blank required value and True only when all pass; all five
        ' AWS values are required.
        Dim tAwsS3ConfigFile As WkEntityAwsS3ConfigFile = sharedInfo.SetWkEntityAwsS3ConfigFile
        '■AWS（s3)設定ファイル内容チェック
        'アクセスキー
        If String.IsNullOrEmpty(tAwsS3ConfigFile.AccessKey) Then Return False
        'シークレットキー
        If String.IsNullOrEmpty(tAwsS3ConfigFile.SecretKey) Then Return False
        'バケット名
        If String.IsNullOrEmpty(tAwsS3ConfigFile.BucketName) Then Return False
        'キー(ダウンロード)
        If String.IsNullOrEmpty(tAwsS3ConfigFile.DownLoadKey) Then Return False
        'キー(アップロード)
        If String.IsNullOrEmpty(tAwsS3ConfigFile.UpLoadKey) Then Return False
        tAwsS3ConfigFile = Nothing

        ' The proxy user and password are required only when ProxyAuthType equals 3; for any other
        ' value they may be blank.
        Dim tProxyFile As WkEntityProxySettingFile = sharedInfo.SetWkEntityProxyFile
        '■Proxy設定ファイル内容チェック
        If tProxyFile.ProxyAuthType = 3 Then
            'ユーザー
            If String.IsNullOrEmpty(tProxyFile.ProxyUser) Then Return False
            'パスワード
            If String.IsNullOrEmpty(tProxyFile.ProxyPassword) Then Return False
        End If
        tProxyFile = Nothing

        ' Of the collection settings, only APath and DPath are required here; the database values
        ' are checked for width later but may be blank.
        Dim tScInfo As WkEntityScInfoConfigFile = sharedInfo.SetWkEntityScInfoConfigFile
        'zipパス
        If String.IsNullOrEmpty(tScInfo.APath) Then Return False
        'ダウンロードパス
        If String.IsNullOrEmpty(tScInfo.DPath) Then Return False
        tScInfo = Nothing

        Return True
    End Function

    '設定ファイルに半角文字以外が含まれるかチェック
    Private Function WarnChkNarrowCharCheck(ByVal sharedInfo As MyApplication.SharedInformation) As Boolean

        ' Checks the AWS, proxy and database values, including the numeric ProxyAuthType as text;
        ' blank values pass because WarnChkNarrowChar accepts them, so whether a value is required
        ' is left to IsNullOrEmptyCheck.
        Dim tAwsS3ConfigFile As WkEntityAwsS3ConfigFile = sharedInfo.SetWkEntityAwsS3ConfigFile
        '■AWS（s3)設定ファイル内容チェック
        'アクセスキー
        If Not WarnChkNarrowChar(tAwsS3ConfigFile.AccessKey) Then Return False
        'シークレットキー
        If Not WarnChkNarrowChar(tAwsS3ConfigFile.SecretKey) Then Return False
        'バケット名
        If Not WarnChkNarrowChar(tAwsS3ConfigFile.BucketName) Then Return False
        'キー(ダウンロード)
        If Not WarnChkNarrowChar(tAwsS3ConfigFile.DownLoadKey) Then Return False
        'キー(アップロード)
        If Not WarnChkNarrowChar(tAwsS3ConfigFile.UpLoadKey) Then Return False
        tAwsS3ConfigFile = Nothing

        Dim tProxyFile As WkEntityProxySettingFile = sharedInfo.SetWkEntityProxyFile
        '■Proxy設定ファイル内容チェック
        If Not WarnChkNarrowChar(tProxyFile.ProxyAuthType.ToString) Then Return False
        'ユーザー
        If Not WarnChkNarrowChar(tProxyFile.ProxyUser) Then Return False
        'パスワード
        If Not WarnChkNarrowChar(tProxyFile.ProxyPassword) Then Return False
        tProxyFile = Nothing

        Dim tScInfo As WkEntityScInfoConfigFile = sharedInfo.SetWkEntityScInfoConfigFile
        'ユーザー
        If Not WarnChkNarrowChar(tScInfo.DbUser) Then Return False
        'パスワード
        If Not WarnChkNarrowChar(tScInfo.DbPass) Then Return False
        'DB名
        If Not WarnChkNarrowChar(tScInfo.DbName) Then Return False
        'ホスト名
        If Not WarnChkNarrowChar(tScInfo.DbHost) Then Return False
        'ポート
        If Not WarnChkNarrowChar(tScInfo.DbPort) Then Return False
        tScInfo = Nothing


        Return True
    End Function
    ''' <summary>
    ''' Returns False only when the value is non-empty and SharedCheck.IsNarrowChar rejects it;
    ''' Nothing and empty strings return True.
    ''' </summary>
    Public Function WarnChkNarrowChar(ByVal strValue As String) As Boolean

        If Not String.IsNullOrEmpty(strValue) Then
            If Not DravaLia.Utility.SharedCheck.IsNarrowChar(strValue) Then
                Return False
            End If
        End If
        Return True

    End Function


End Module

Imports System.ComponentModel
Imports System.IO
Imports System.IO.Compression
Imports System.Security.Cryptography
Imports System.Text
Imports AwsDownLoadUtility = Sc_Aws.Utility.AwsDownLoadUtility
Imports SmartCatTools.Def
Imports SmartCatTools.Entity.BoundaryEntity
Imports SmartCatTools.Entity.DatabaseEntity
Imports SmartCatTools.Entity.WorkEntity
Imports SmartCatTools.Forms
Imports SmartCatTools.Manager.DatabaseEntityManager
Imports SmartCatTools.Utility
Imports DravaLia.DataAccess
Imports DravaLia.EnumType
Imports DravaLia.Exceptions
Imports DravaLia.Forms
Imports DravaLia.Utility

''' <summary>
''' Updater form. It compares the server and client release numbers stored in the database with the
''' latest release published in S3. It lists the pending patches and the other database sessions. It
''' then backs up, downloads, verifies, unpacks and applies each patch on a BackgroundWorker. All
''' database work runs in one transaction that is committed or rolled back when the worker
''' completes.
''' </summary>
Public Class Bond740
    Inherits FormEx

#Region "定数"
    '----------------------------------------------------
    '   定数(Const)
    '----------------------------------------------------
    '-- スマートＣａｔアプリケーション 物理ファイル
    Public Const SC_PRC_NAME As String = "SmartCat"
    '-- S3上の最新バージョン情報格納されたフォルダ/ファイル（名） 
    Private Const S3_KEY_LATEST_FILE As String = "up-to-date"
    '-- S3上のパッチ一覧情報格納されたフォルダ/ファイル（名） 
    Private Const S3_KEY_PATCHES_LIST_FILE As String = "list-patches"
    '-- S3上の反映情報ファイル名 
    Private Const S3_OBJ_UPDATE_FILE As String = "UpdateFileList.XML"
    '-- S3上の反映情報ファイル名 
    Private Const S3_OBJ_RELEASE_LIST_FILE As String = "PatchList.xml"
    ' -- ファイル実行関係
    Private Const FILE_EXEC_SQL As String = "AutoExec.sql"
    Private Const FILE_EXEC_BAT As String = "AutoExec.bat"
    Private Const FILE_EXEC_PS As String = "AutoExec.ps1"
    '-- バージョンアップ メッセージ
    Private Const MSG_VERUP_CONFIRM As String = "開始前に、あらかじめスマートCatアプリケーションを終了し、" & ControlChars.NewLine &
                                                "全てのファイルを閉じてください。" & ControlChars.NewLine &
                                                ControlChars.NewLine &
                                                "スマートＣａｔのバージョンアップを開始します。" & ControlChars.NewLine &
                                                "よろしいですか。"
    Private Const MSG_VERUP_IMPORTANT As String = "スマートCatのバージョンアップに関するサポートは、" & ControlChars.NewLine &
                                                "平日午前10時から午後5時まで承っております。" & ControlChars.NewLine &
                                                ControlChars.NewLine &
                                                "この時間帯以外にお寄せいただいたお問い合わせにつきましては、" & ControlChars.NewLine &
                                                "翌営業日の受付となりますことをあらかじめご了承ください。"

    Private Const MSG_EXIT_DIFF_VER As String = "サーバーとバージョンが異なります。バージョンアップを実施してください。" & ControlChars.NewLine &
                                                "■■■■本当に終了してよろしいですか？■■■■"

    Private Const MSG_ELSE_SVRVERUP As String = "他の端末でサーバーのバージョンアップ中です。" & ControlChars.NewLine &
                                                "サーバーのバージョンアップ中はスマートCatは利用出来ません。" & ControlChars.NewLine &
                                                "サーバーのバージョンアップが完了したらバージョンアップを実施してください。"

#End Region
#Region "フィールドデータ"
    '----------------------------------------------------
    '   フィールドデータ
    '----------------------------------------------------
    Private _blnButtonClose As Boolean = False
    ''' <summary>
    ''' While True, a user close is refused. It is set only by SetUpdating(1) and cleared by states
    ''' 0, 2 and 3.
    ''' </summary>
    Private _isVersionUpdating As Boolean = False
    ''' <summary>
    ''' Batch entry points set this False so errors are only logged. AutoRun sets it back to True
    ''' before showing the form.
    ''' </summary>
    Private _isShowMsg As Boolean = True
    ''' <summary>
    ''' Set by SetUpdating(4) after a settings change and never cleared. From then on the exit paths
    ''' skip the version check, because the loaded settings are stale.
    ''' </summary>
    Private _isChangeSetting As Boolean = False
    ''' <summary>
    ''' Decimal.MinusOne means "could not be read". The four release-number fields are always
    ''' checked together; any one still at -1 disables the update and skips the exit prompts.
    ''' </summary>
    Private _currentServerReleaseSeq As Decimal = Decimal.MinusOne
    Private _currentServerVersion As String = String.Empty
    Private _latestServerReleaseSeq As Decimal = Decimal.MinusOne
    Private _latestServerVersion As String = String.Empty
    Private _currentClientReleaseSeq As Decimal = Decimal.MinusOne
    Private _caurrentClientVersion As String = String.Empty
    Private _latestClientReleaseSeq As Decimal = Decimal.MinusOne
    Private _latestClientVersion As String = String.Empty
    ''' <summary>
    ''' True only when the lock above was obtained. It gates the database backup, the SQL patches
    ''' and the server version row update. A client-only update leaves all three alone.
    ''' </summary>
    Private _isServerUpdate As Boolean = False
    ''' <summary>
    ''' Holds the VERUP_LOCK_REC row read with the lock flag inside the update transaction. The lock
    ''' lasts until RunWorkerCompleted commits or rolls back, which keeps a second terminal out of a
    ''' server update.
    ''' </summary>
    Private _lockRecEntity As MHanyoMDbEntity
    ''' <summary>
    ''' Reset to Nothing on each read. The instance written back in DoWork is the one ExecUpdate
    ''' read inside the transaction.
    ''' </summary>
    Private _currentServerVersionEntity As MHanyoMDbEntity
    Private _currentClietVersionEntity As MHanyoMDbEntity

#End Region

#Region "フォームロード"
    '-- フォームロード
    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '---------------------------------------------
        '   フォームロード
        '---------------------------------------------
        Environment.ExitCode = 0

        '-- リアル時専用のコントロール初期化
        Me.ControlBaind()

        '-- コントロール初期化処理
        Me.ControlInit()


    End Sub
    ''' <summary>
    ''' The title shows Major.Minor.Build of this program's assembly.
    ''' </summary>
    Private Sub Bond740_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        '-- Form Text をセット
        Me.Text = My.Application.Info.Title
        Me.Text += " Version：" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build & " "
    End Sub
    ''' <summary>
    ''' Only a user close is guarded. Closes from code or from Windows shutdown pass through.
    ''' </summary>
    Private Sub Bond740_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        '-- 更新中の場合は中断理由を入力してもらう
        If e.CloseReason = CloseReason.UserClosing Then
            If _isVersionUpdating = True Then
                LogMessageUtility.InfoLineMessage("バージョンアップ処理が実行中です。", True)
                e.Cancel = True
                Return
            Else
                ' The buttons set this flag after ExistErrorCheck has already asked, so the
                ' question is not shown twice.
                If Not _blnButtonClose Then
                    '--  ボタンではない場合（×ボタンまたは、PC非活性操作）のみ処理
                    If btnExceute.Enabled AndAlso
                    Not _currentServerReleaseSeq = Decimal.MinusOne AndAlso
                    Not _currentClientReleaseSeq = Decimal.MinusOne AndAlso
                    Not _latestServerReleaseSeq = Decimal.MinusOne AndAlso
                    Not _latestClientReleaseSeq = Decimal.MinusOne AndAlso
                    Not _currentServerReleaseSeq = _currentClientReleaseSeq Then
                        '-------------------------------------
                        ' 異なるバージョンのため終了可否問い合わせ
                        '-------------------------------------
                        LogMessageUtility.InfoLineMessage(MSG_EXIT_DIFF_VER, False)

                        ' Answering No keeps the form open.
                        If MessageBoxExBase.ShowWarning(MSG_EXIT_DIFF_VER, False) = DialogResult.No Then
                            LogMessageUtility.InfoLineMessage("[いいえ]選択", False)
                            e.Cancel = True
                            '   フォームを閉じない
                            Return
                        Else
                            LogMessageUtility.InfoLineMessage("[はい]選択", False)
                        End If
                    End If

                End If

            End If
        End If
    End Sub
#End Region

#Region "ボタン操作"
    '---------------------------------------------
    ' 設定ボタン押下
    '---------------------------------------------
    Private Sub btnSettings_Click(sender As Object, e As EventArgs) Handles btnSettings.Click
        Dim isUserMode As Boolean = True
        ' Holding Shift opens the password form. Only a passed check switches the settings form
        ' out of user mode.
        If (ModifierKeys And Keys.Shift) = Keys.Shift Then
            '--  Shiftボタン押下時
            Using frmPsw As New Bond901
                With frmPsw
                    .SharedInfo = Me.SharedInfo
                    .ShowDialog()
                    If .IsCheckOk Then
                        '    Passワードチェック OK 
                    Else
                        '   Passワードチェック NG 
                        Return
                    End If
                End With
            End Using
            ' Reached only after a passed password check.
            isUserMode = False
        Else
            '   通常モード 
        End If
        Dim isUpd As Boolean = False
        Try
            Cursor = Cursors.WaitCursor
            Using frmSetting As New Bond740S
                With frmSetting
                    .SharedInfo = Me.SharedInfo
                    .UserMode = isUserMode
                    ' Tells the settings form that no database connection exists.
                    If SharedInfo.MyDatabase Is Nothing Then
                        .IsDbConnection = False
                    End If
                    .ShowDialog(Me)
                    ' 戻り値はAppシステム設定 true 更新対象
                    isUpd = .IsUpdate
                End With
            End Using
        Finally
            Cursor = Cursors.Default
        End Try
        ' The new settings take effect only after a restart. State 4 disables the update until
        ' then.
        If isUpd = True Then
            Me.SetUpdating(4)
            LogMessageUtility.InfoLineMessage("設定が変更されました。アプリケーションを再起動してください。", True)
        End If
    End Sub
    '---------------------------------------------
    ' バージョンアップ開始ボタン押下
    '---------------------------------------------
    Private Sub btnExceute_Click(sender As Object, e As EventArgs) Handles btnExceute.Click
        '  最新バージョン情報取得
        Me.ShowVersion()
        '  DBセッションリスト情報取得
        Me.ShowDbSessionGrid()
        ' Versions and sessions are refreshed first, so the checks see the current state and not
        ' what the form showed at load.
        If Me.ExecPreErrorCheck() = False Then
            '  エラー有の場合、エラーコントロール表示
            MyErrorShow()
            Return
        End If
        '--  情報メッセージボックス
        If MessageBoxExBase.ShowQues(MSG_VERUP_CONFIRM, True) = DialogResult.No Then
            Return
        End If
        '--  警告問い合わせ
        If MessageBoxExBase.ShowWarning(MSG_VERUP_IMPORTANT, True) = DialogResult.No Then
            Return
        End If
        ' ExecUpdate returns once the worker starts. Errors during the update arrive in
        ' bwUpdate_RunWorkerCompleted, not here.
        Try
            ' DB更新処理
            Me.ExecUpdate()
        Catch ex As Exception
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
            LogMessageUtility.ErrorMessage("バージョンアップは中断されました。" & ControlChars.NewLine &
                                            ex.Message, Me._isShowMsg)
            Me.SetUpdating(2)
        End Try
    End Sub
    '---------------------------------------------
    ' 後日表示する
    '---------------------------------------------
    Private Sub btnAtLatter_Click(sender As Object, e As EventArgs) Handles btnAtLatter.Click

        Try
            '  最新バージョン情報取得
            Me.ShowVersion()
            If Not Me.ExistErrorCheck() Then
                Return
            End If

            Dim st As My.MySettings = My.Settings
            Dim targetDate As DateTime = DateTime.Now
            targetDate = targetDate.AddDays(SharedInfo.AppSettings.NextDays)
            ' Stored as yyyyMMdd, for example seven days ahead when NextDays is 7.
            st.NextConfirmDate = targetDate.ToString("yyyyMMdd")
            My.Settings.Save()
        Catch ex As Exception
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
        End Try
        ' Tells FormClosing that the exit question was already handled.
        Me._blnButtonClose = True
        Me.Close()

    End Sub
    '---------------------------------------------
    ' 終了ボタン押下
    '---------------------------------------------
    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Try
            ' The version check is skipped when loading failed, settings changed or no update is
            ' offered.
            If (Not SharedInfo.IsLoadError) AndAlso
               (Not _isChangeSetting) AndAlso
               btnExceute.Enabled Then
                '  バージョンチェック 
                Me.ShowVersion()
                If Not Me.ExistErrorCheck() Then
                    Return
                End If
            End If

        Catch ex As Exception
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)

        End Try
        Me._blnButtonClose = True
        Me.Close()

    End Sub
#End Region

#Region "バージョンアップ処理"
    '---------------------------------------------
    ' バージョンアップ本体
    '---------------------------------------------
    Private Sub bwUpdate_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwUpdate.DoWork
        ' Runs on the worker thread, so it touches controls only through ReportProgress. The order
        ' is fixed: all definition files, then one backup, then download and verify every patch,
        ' then apply every patch, then write the version rows. A failure in any step before the
        ' apply loop leaves the application untouched.
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)
        Dim argValue As Integer = CType(e.Argument, Integer)
        Dim releaseList As List(Of WkEntityPatch)
        ' 更新対象情報をimpList
        Dim impList As List(Of WkEntityPatch)
        releaseList = MyBindingSourceGrid_ReleaseList()
        ' A separate list object, so the loops do not enumerate the binding source while the UI
        ' thread updates it.
        impList = releaseList.Select(Function(x) x).ToList()
        ' 処理件数
        Dim allCnt = 0
        ' パッチ一覧表示
        Me.RaisePcAppendLog("更新対象は" & impList.Count.ToString() & "件です。")
        Me.RaisePcAppendLog("リリース定義ファイル ダウンロード...")
        '-- リリース定義ファイルの取得
        For Each releaseEntity As WkEntityPatch In impList
            ' With one argument Path.Combine returns the folder unchanged. The later reads look
            ' for <download folder>\<PatchKey>\UpdateFileList.XML, so the download is expected to
            ' keep the object key's folders under this path.
            Dim updFileListPath = Path.Combine(SharedInfo.GetDownloadWorkDirPath())
            '  対象のリリースディレクトリのパスを作成
            Me.RaisePcAppendLog(Space(4) & "[リリース番号：" & releaseEntity.ReleaseSeqFormat & "]...")
            Dim listupdFile = GetUpdateFileList(releaseEntity.PatchKey, updFileListPath)
            If listupdFile Is Nothing Then
                '  リリース定義ファイルの取得失敗
                Me.RaisePcAppendLog("リリース定義ファイルのダウンロードに失敗しました")
                ' Setting e.Cancel makes RunWorkerCompleted take the Cancelled branch, which rolls
                ' the transaction back.
                e.Cancel = True
                Return
            End If
            ' 処理件数進捗
            allCnt += 1
            bwUpdate.ReportProgress(1, getChangeProgressEnt(allCnt))

        Next

        '-- バックアップの取得
        Me.RaisePcAppendLog("バックアップ 開始...")
        ' The backup runs before any file is downloaded or applied. If it fails, nothing has been
        ' changed.
        If Not Me.patchBackup() Then
            Me.RaisePcAppendLog("バックアップに失敗しました")
            e.Cancel = True
            Return
        End If
        Me.RaisePcAppendLog("バックアップ 正常終了")
        ' 処理件数進捗
        allCnt += 1
        bwUpdate.ReportProgress(1, getChangeProgressEnt(allCnt))

        '-- リリースファイル ダウンロードと解凍
        Me.RaisePcAppendLog("リリースファイル ダウンロード...")
        ' Every patch is downloaded, hash-checked, unpacked and validated before any patch is
        ' applied. A bad file in the last patch therefore aborts the run with nothing applied.
        For Each releaseEntity As WkEntityPatch In impList
            ' 対象のimpDefineに合致するGet
            Dim updFileListPath = Path.Combine(SharedInfo.GetDownloadWorkDirPath(), releaseEntity.PatchKey, S3_OBJ_UPDATE_FILE)
            Me.RaisePcAppendLog(Space(4) & "[リリース番号：" & releaseEntity.ReleaseSeqFormat &
                                     "] リリース定義ファイルの読込み...")

            ' 更新ファイル一覧を取得
            Dim listUpdFile = ReadUpdateFileList(updFileListPath)
            If listUpdFile Is Nothing Then
                '更新ファイル一覧取得失敗
                Me.RaisePcAppendLog(Space(4) & "リリース定義ファイルの読み込みに失敗しました")
                e.Cancel = True
                Return
            End If

            '   リリースファイルのダウンロード  
            If Not Me.patchDownloadAndUnzip(releaseEntity, listUpdFile) Then
                '   更新に失敗
                Me.RaisePcAppendLog(Space(4) & "リリースファイルのダウンロード＆解凍処理に失敗しました")
                e.Cancel = True
                Return
            End If

            ' 処理件数進捗
            allCnt += 1
            bwUpdate.ReportProgress(1, getChangeProgressEnt(allCnt))
        Next

        ' リリースファイルの適用
        '-- 更新処理        
        Me.RaisePcAppendLog(Space(4) & "バージョンアップ 開始...")
        Dim iCnt As Integer = 0
        ' Applies in the bound list's order, which ShowReleaseListGrid sorts by ascending
        ' ReleaseSeq. Later patches may depend on earlier ones.
        For Each releaseEntity As WkEntityPatch In impList
            '   更新ファイル適用
            Dim updFileListPath = Path.Combine(SharedInfo.GetDownloadWorkDirPath(), releaseEntity.PatchKey, S3_OBJ_UPDATE_FILE)
            ' Reads the same file the previous loop already read and validated.
            Dim listUpdFile = ReadUpdateFileList(updFileListPath)
            If Not Me.patchExec(listUpdFile) Then
                '   更新に失敗
                Me.RaisePcAppendLog(Space(4) & "バージョンアップに失敗しました")
                e.Cancel = True
                Return
            End If
            ' iCnt is the row index in dgvReleaseList. It matches only because impList keeps the
            ' binding source's order.
            bwUpdate.ReportProgress(1, getChangeGridStatusEnt(iCnt, "適用しました"))
            ' 処理件数進捗
            allCnt += 1
            bwUpdate.ReportProgress(1, getChangeProgressEnt(allCnt))
            iCnt += 1

        Next
        ' 更新 version data
        Dim dao As MHanyoMDbManager(Of MHanyoMDbEntity) = New MHanyoMDbManager(Of MHanyoMDbEntity)(SharedInfo)
        ' Only with the lock held. The old version and sequence move to Naiyo4Char/Naiyo5Char
        ' before Naiyo1Char/Naiyo2Char are overwritten, so the assignments must stay in this
        ' order. Naiyo3Char gets the database time.
        If Me._isServerUpdate Then
            'サーバーバージョン更新 
            Me._currentServerVersionEntity.Naiyo4Char = Me._currentServerVersionEntity.Naiyo1Char
            Me._currentServerVersionEntity.Naiyo5Char = Me._currentServerVersionEntity.Naiyo2Char
            Me._currentServerVersionEntity.Naiyo1Char = Me._latestServerVersion.ToString()
            Me._currentServerVersionEntity.Naiyo2Char = Me._latestServerReleaseSeq.ToString()
            Me._currentServerVersionEntity.Naiyo3Char = SharedInfo.MyDatabase.GetSysDateTime(True)
            dao.UpdateEntity(Me._currentServerVersionEntity)
            'サーバーバージョン更新 end
        End If
        '  端末バーション更新 
        Me._currentClietVersionEntity.Naiyo4Char = Me._currentClietVersionEntity.Naiyo1Char
        Me._currentClietVersionEntity.Naiyo5Char = Me._currentClietVersionEntity.Naiyo2Char
        Me._currentClietVersionEntity.Naiyo1Char = Me._latestClientVersion
        Me._currentClietVersionEntity.Naiyo2Char = Me._latestClientReleaseSeq.ToString()
        Me._currentClietVersionEntity.Naiyo3Char = SharedInfo.MyDatabase.GetSysDateTime(True)
        dao.UpdateEntity(Me._currentClietVersionEntity)
        ' 更新 version data end

        e.Result = iCnt

    End Sub

    '---------------------------------------------
    ' バージョンアップ進捗
    '---------------------------------------------
    Private Sub bwUpdate_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bwUpdate.ProgressChanged
        Dim wkEntityUserState As WkEntityUserState
        ' Only percentage 1 is sent. What the report does is carried in WkEntityUserState.Type.
        Select Case e.ProgressPercentage
            Case 1
                wkEntityUserState = CType(e.UserState, WkEntityUserState)
                Me.outputDisplay(wkEntityUserState)
        End Select
        ' Forces a repaint so each log line and progress step shows while the worker keeps the
        ' process busy.
        Me.Refresh()
    End Sub

    '---------------------------------------------
    ' バージョンアップ終了
    '---------------------------------------------
    Private Sub bwUpdate_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwUpdate.RunWorkerCompleted
        '---------------------------------------------
        If e.Error IsNot Nothing Then
            ' エラーの場合はRollBack
            Try
                ' An exception or cancel in DoWork rolls back. Normal completion commits. Rollback
                ' covers only the database: files already copied and scripts already run by
                ' patchExec stay as they are.
                Me.outputDisplay(getLogEnt("バージョンアップ中にエラーが発生しました。" & e.Error.Message))
                ' A rollback failure, for example on a lost connection, is only logged. The
                ' finally block still reports the failure and resets the buttons.
                If SharedInfo.MyDatabase.IsTransaction Then
                    SharedInfo.MyDatabase.Rollback()
                End If
            Catch ex As Exception
                ' DB切れてもスルー
                LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
            Finally
                ' メッセージ呼べない場合は 
                LogMessageUtility.ErrorMessage("バージョンアップが失敗しました。" & ControlChars.NewLine & e.Error.Message, _isShowMsg)
                ' State 2 disables the start button. Another attempt needs the form reopened.
                Me.SetUpdating(2)
            End Try
        ElseIf e.Cancelled Then
            Try
                Me.outputDisplay(getLogEnt("バージョンアップは中断されました。"))
                If SharedInfo.MyDatabase.IsTransaction Then
                    SharedInfo.MyDatabase.Rollback()
                End If
            Catch ex As Exception
                ' DB切れてもスルー
                LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
            Finally
                ' メッセージ呼べない場合は 
                LogMessageUtility.ErrorMessage("バージョンアップが失敗しました。", _isShowMsg)
                Me.SetUpdating(2)
            End Try
        Else
            Dim isFinish As Boolean = False
            Try
                If SharedInfo.MyDatabase.IsTransaction Then
                    SharedInfo.MyDatabase.Commit()
                End If
                ' isFinish turns True only after the commit. A failing commit is reported as a
                ' failed update.
                isFinish = True
                Me.outputDisplay(getLogEnt("バージョンアップは正常に処理されました。"))
            Catch ex As Exception
                LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
                Me.outputDisplay(getLogEnt("バージョンアップは中断されました。"))
            Finally
                If isFinish Then
                    ' The version rows are re-read after the commit so the labels show the
                    ' versions just written.
                    LogMessageUtility.InfoLineMessage("バージョンアップが終了しました。", Me._isShowMsg)
                    ' バージョン画面表示
                    Me.ShowCurrentVersion()
                    Me.SetUpdating(3)
                Else
                    LogMessageUtility.ErrorMessage("バージョンアップが失敗しました。", Me._isShowMsg)
                    Me.SetUpdating(2)
                End If
            End Try
        End If
    End Sub

#End Region

#Region "コントロール設定系処理"
    '---------------------------------------------
    ' リアル時専用変数初期化
    '---------------------------------------------
    Private Sub ControlBaind()
        MyControlClear(Me)
    End Sub
    '---------------------------------------------
    ' コントロール初期化処理
    '---------------------------------------------
    Private Sub ControlInit()

        '  最新バージョン情報取得
        Me.ShowVersion()
        '  DBセッションリスト情報取得
        Me.ShowDbSessionGrid()
        '  バージョンアップ状況 (待機中) 
        Me.SetUpdating(0)
    End Sub
    '---------------------------------------------
    ' バージョンアップ処理進捗(保持)
    '---------------------------------------------
    Private Sub SetUpdating(ByVal value As Integer)
        ' States: 1 running, 2 failed, 3 succeeded, 4 settings changed, anything else idle. Only
        ' the idle branch works out whether the start button may be enabled.
        Select Case value
            '-- 更新中
            Case 1
                btnSettings.Enabled = False
                btnExceute.Enabled = False
                btnAtLatter.Enabled = False
                btnExit.Enabled = False
                lblInfo.Text = "ただいま更新処理中です..."
                Me._isVersionUpdating = True
                '-- 更新エラー
            Case 2
                btnSettings.Enabled = True
                btnAtLatter.Enabled = False
                btnExceute.Enabled = False
                btnExit.Enabled = True
                lblInfo.Text = "バージョンアップ処理に失敗しました。"
                Me._isVersionUpdating = False
                '-- 更新成功
            Case 3
                btnSettings.Enabled = True
                btnAtLatter.Enabled = False
                btnExceute.Enabled = False
                btnExit.Enabled = True
                lblInfo.Text = "バージョンアップ処理が正常終了しました。"
                Me._isVersionUpdating = False
                '-- 設定変更時
            Case 4
                btnSettings.Enabled = True
                btnExceute.Enabled = False
                btnAtLatter.Enabled = False
                btnExit.Enabled = True
                lblInfo.Text = "設定が変更されました。アプリケーションを再起動してください。"
                ' This branch does not touch _isVersionUpdating. It is reached only from the
                ' settings button, which is disabled while running.
                Me._isChangeSetting = True
            Case Else

                ' NextDays 0 hides the postpone button.
                If SharedInfo.AppSettings.NextDays = 0 Then
                    ' 後日表示ボタン使用されていない場合は非表示に 
                    Me.btnAtLatter.Visible = False
                Else
                    btnAtLatter.Text = SharedInfo.AppSettings.NextDays.ToString() & "日後に表示する"
                End If
                btnSettings.Enabled = True
                btnExceute.Enabled = False
                btnAtLatter.Enabled = True
                btnExit.Enabled = True

                If SharedInfo.IsLoadError Then
                    '  初期処理エラーの場合
                    btnAtLatter.Enabled = False
                    btnExceute.Enabled = False
                    lblInfo.Text = "設定を確認してください。"
                ElseIf _currentServerReleaseSeq = Decimal.MinusOne OrElse
                  _currentClientReleaseSeq = Decimal.MinusOne OrElse
                  _latestServerReleaseSeq = Decimal.MinusOne OrElse
                  _latestClientReleaseSeq = Decimal.MinusOne Then
                    btnAtLatter.Enabled = False
                    btnExceute.Enabled = False
                    lblInfo.Text = "設定を確認してください。"
                    ' Marks the load as failed. ExistErrorCheck then returns early, and btnExit
                    ' skips the version check.
                    SharedInfo.IsLoadError = True
                ElseIf bdsReleaseList Is Nothing OrElse
                       bdsReleaseList.Count = 0 OrElse
                       (_currentServerReleaseSeq = _latestServerReleaseSeq AndAlso
                       _currentClientReleaseSeq = _latestClientReleaseSeq) Then
                    ' Nothing to do when no patches are listed, or when both current numbers
                    ' already equal the latest ones.
                    btnExceute.Enabled = False
                    lblInfo.Text = "バージョンアップはありません。"
                ElseIf bdsReleaseList.Count > 0 Then
                    If _currentServerReleaseSeq <> _latestServerReleaseSeq OrElse
                      _currentClientReleaseSeq <> _latestClientReleaseSeq Then
                        ' Enabled when either the server or the client number differs from the
                        ' latest.
                        btnExceute.Enabled = True
                        lblInfo.Text = "スマートＣａｔのバージョンアップを行います。" & ControlChars.NewLine &
                                    ControlChars.NewLine &
                                    "開始前に、あらかじめスマートCatアプリケーションを終了し全てのファイルを閉じてください。" & ControlChars.NewLine &
                                    "この間はスマートCatは使用しないでください。また途中で中断することは出来ません。" & ControlChars.NewLine &
                                    "よろしければ「バージョンアップ開始」を押してください。" & ControlChars.NewLine &
                                    ControlChars.NewLine &
                                    "バージョンアップの実行推奨時間：平日10:00－17:00"

                    End If

                End If

                Me._isVersionUpdating = False
        End Select
    End Sub

#End Region
#Region "入力チェック"
    ''' <summary>
    ''' 終了前エラーチェック
    ''' </summary>
    ''' <returns>True:エラー無　False:エラー有</returns>
    ''' <remarks></remarks>
    Private Function ExistErrorCheck() As Boolean
        ' Returns False only when the user declines to exit with different server and client
        ' versions. Every other path returns True, including load errors, so exit is never blocked
        ' by a missing value.
        MyErrorClear()
        If SharedInfo.IsLoadError OrElse
           SharedInfo.MyDatabase Is Nothing OrElse
           SharedInfo.AwsConnection Is Nothing OrElse
           _isChangeSetting OrElse
           Not btnExceute.Enabled OrElse
           _currentServerReleaseSeq = Decimal.MinusOne OrElse
           _currentClientReleaseSeq = Decimal.MinusOne OrElse
           _latestServerReleaseSeq = Decimal.MinusOne OrElse
           _latestClientReleaseSeq = Decimal.MinusOne Then
            '   初期読み込みエラーの場合はチェック出来ない
            Return True
        Else
            ' Server and client release numbers differ, so the application and the database are
            ' out of step.
            If Not _currentServerReleaseSeq = _currentClientReleaseSeq Then
                '-------------------------------------
                ' 異なるバージョンのため終了可否問い合わせ
                '-------------------------------------
                LogMessageUtility.InfoLineMessage(MSG_EXIT_DIFF_VER, False)

                If MessageBoxExBase.ShowWarning(MSG_EXIT_DIFF_VER, False) = DialogResult.No Then
                    LogMessageUtility.InfoLineMessage("[いいえ]選択", False)
                    '   フォームを閉じない
                    Return False
                Else
                    LogMessageUtility.InfoLineMessage("[はい]選択", False)
                End If
            End If
        End If
        ' Probes the update lock only to tell the user that another terminal is updating the
        ' server. The finally block always rolls back, so no lock stays held after the check.
        If SharedInfo.MyDatabase IsNot Nothing Then
            Dim myDao As MHanyoMDbManager(Of MHanyoMDbEntity) = New MHanyoMDbManager(Of MHanyoMDbEntity)(SharedInfo)
            Try
                Try
                    SharedInfo.MyDatabase.BeginTransaction()
                    '  汎用マスターのロック
                    myDao.ReadEntityKey("VERUP_LOCK_REC", True).FirstOrDefault()
                Catch mExcept As BaseException
                    LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(mExcept, ""), False)
                    If TypeOf mExcept Is DataAccessLockException Then
                        LogMessageUtility.InfoLineMessage(MSG_ELSE_SVRVERUP, True)
                    End If
                Catch ex As Exception
                    LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
                Finally
                    If SharedInfo.MyDatabase.IsTransaction Then
                        SharedInfo.MyDatabase.Rollback()
                    End If
                End Try
            Catch ex As Exception
                LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
            End Try


        End If

        ' 汎用マスタアンロック
        Return True
    End Function
    ''' <summary>
    ''' 実行前エラーチェック
    ''' </summary>
    ''' <returns>True:エラー無　False:エラー有</returns>
    ''' <remarks></remarks>
    Private Function ExecPreErrorCheck() As Boolean
        ' The version and target checks return at once. The folder and session checks collect
        ' errors so that all of them are shown together.
        MyErrorClear()
        If _currentServerReleaseSeq = Decimal.MinusOne OrElse
           _currentClientReleaseSeq = Decimal.MinusOne OrElse
           _latestServerReleaseSeq = Decimal.MinusOne OrElse
           _latestClientReleaseSeq = Decimal.MinusOne Then
            MyErrorAdd("現在のバージョンまたは、最新のバージョンが取得できませんでした。", Nothing)
            Return False
        End If

        If bdsReleaseList Is Nothing OrElse
           bdsReleaseList.Count = 0 OrElse
           (_currentServerReleaseSeq = _latestServerReleaseSeq AndAlso
           _currentClientReleaseSeq = _latestClientReleaseSeq) Then
            MyErrorAdd("バージョンアップの対象がありません。", Nothing)
            Return False
        End If

        '--
        '   SmartCat本体が起動中の場合は処理しない
        '--
        If existsRunProcess(SC_PRC_NAME) Then
            ' existsRunProcess has already waited up to about five seconds for the process to end
            ' before this error is raised.
            MyErrorAdd("スマートCatが使用中です。" & ControlChars.NewLine & "終了してから、再度実行してください。", Nothing)
            Return False
        End If

        '--
        '   使用中チェック(簡易)
        '   リリースバージョンスキップ時ユーザー設定フォルダを削除する必要があるため
        '   いずれかのファイルが開かれている場合は処理を終了
        '--
        '   フォルダアクセスチェック
        If Not chkFolderAccess(SharedInfo.PathScAplication) Then
            ' Each folder check writes and deletes dummy.tmp in the folder. A patch that fails to
            ' copy or delete there later would otherwise stop part way.
            MyErrorAdd("スマートCatアプリケーションフォルダへの書き込みが行えません。", Nothing)
        End If
        If Not chkFolderAccess(SharedInfo.PathScUserSetting) Then
            MyErrorAdd("スマートCatユーザー設定フォルダへの書き込みが行えません。", Nothing)
        End If

        ' DBセッションリストの件数が０ではない場合
        If Not Me._currentServerReleaseSeq = Me._latestServerReleaseSeq AndAlso
           MyBindingSourceGrid_DbSession() IsNot Nothing AndAlso
           MyBindingSourceGrid_DbSession().Count > 0 Then
            ' Other sessions block only a server update. When only the client is behind, open
            ' sessions do not stop the run.
            MyErrorAdd("スマートCatが使用中です。" & ControlChars.NewLine &
                       "全端末でスマートCatが起動していないことを確認してから、再度実行してください。", Nothing)
        End If
        ' Any error added by the checks above fails the whole check.
        If IsMyError() Then
            Return False
        End If
        Return True
    End Function

#End Region

#Region "バージョンアップ実行前処理"
    '---------------------------------------------
    ' 画面表示用バージョン取得(最新バージョン-サーバー最新)
    '---------------------------------------------
    Private Sub ShowVersion()

        ' All four values are reset to their "not read" state first, so a failed download leaves
        ' -1 and "取得不可" rather than the previous values. The one published release serves as the
        ' latest for both server and client.
        Dim latestVersion = GetLatestVersion()
        Me._latestClientVersion = String.Empty
        Me._latestClientReleaseSeq = Decimal.MinusOne
        Me._latestServerVersion = String.Empty
        Me._latestServerReleaseSeq = Decimal.MinusOne
        lblLatestServerVersion.Text = "取得不可"
        lblLatestClientVersion.Text = "取得不可"

        If Not latestVersion Is Nothing Then
            ' The sequence is padded to nine digits, for example 1234 shows as "000001234".
            lblLatestServerVersion.Text = latestVersion.Version + "(" + latestVersion.ReleaseSeq.ToString().PadLeft(9, "0"c) + ")"
            lblLatestClientVersion.Text = latestVersion.Version + "(" + latestVersion.ReleaseSeq.ToString().PadLeft(9, "0"c) + ")"
            Me._latestClientVersion = latestVersion.Version
            Me._latestClientReleaseSeq = latestVersion.ReleaseSeq
            Me._latestServerVersion = latestVersion.Version
            Me._latestServerReleaseSeq = latestVersion.ReleaseSeq

        End If
        ' Must run before ShowReleaseListGrid, whose filter uses the current client number read
        ' here.
        Me.ShowCurrentVersion()
        'リリースリストの表示
        Me.ShowReleaseListGrid()
        LogMessageUtility.InfoLineMessage("バージョン表示" +
                                          " サーバー(現在)：" & lblCurrentServerVersion.Text +
                                          " クライアント(現在)：" & lblCurrentClientVersion.Text +
                                          " サーバー(最新)：" & lblLatestServerVersion.Text +
                                          " クライアント(最新)：" & lblLatestClientVersion.Text, False)

    End Sub
    '---------------------------------------------
    ' 画面表示用バージョン取得 (現在バージョン-DB)
    '---------------------------------------------
    Private Sub ShowCurrentVersion()
        ' Clears the values before reading, so a missing row leaves -1 and disables the update.
        Dim currentList = GetCurrentVersion()
        Me._caurrentClientVersion = String.Empty
        Me._currentClientReleaseSeq = Decimal.MinusOne
        Me._currentServerVersion = String.Empty
        Me._currentServerReleaseSeq = Decimal.MinusOne
        Me._currentServerVersionEntity = Nothing
        Me._currentClietVersionEntity = Nothing

        lblCurrentServerVersion.Text = "取得不可"
        lblCurrentClientVersion.Text = "取得不可"

        If Not currentList Is Nothing Then
            ' Key1Char "1" is the single server row. Key1Char "2" rows are per terminal, matched
            ' on the upper-cased Key2Char against HostName, so the comparison assumes HostName is
            ' upper case.
            Me._currentServerVersionEntity = currentList.Where(Function(x) x.Key1Char = "1").FirstOrDefault()
            Me._currentClietVersionEntity = currentList.Where(Function(x) x.Key1Char = "2" AndAlso
                                                                 UCase(x.Key2Char) = SharedInfo.AppSettings.HostName).FirstOrDefault()
            If Not _currentServerVersionEntity Is Nothing Then
                lblCurrentServerVersion.Text = _currentServerVersionEntity.Naiyo1Char +
                    "(" + _currentServerVersionEntity.Naiyo2Char.ToString().PadLeft(9, "0"c) + ")"
                ' サーバーバージョン情報を保持
                Me._currentServerVersion = _currentServerVersionEntity.Naiyo1Char
                ' Convert.ToDecimal throws FormatException on non-numeric text, and that escapes
                ' this method.
                Me._currentServerReleaseSeq = Convert.ToDecimal(_currentServerVersionEntity.Naiyo2Char)
            Else
                LogMessageUtility.ErrorMessage("汎用Mからシステムバージョン(現在のサーバーリリースバージョン)を取得できませんでした。", False)
            End If
            If Not _currentClietVersionEntity Is Nothing Then
                lblCurrentClientVersion.Text = _currentClietVersionEntity.Naiyo1Char +
                    "(" + _currentClietVersionEntity.Naiyo2Char.ToString().PadLeft(9, "0"c) + ")"
                ' クライアントバージョン情報を保持
                Me._caurrentClientVersion = _currentClietVersionEntity.Naiyo1Char
                Me._currentClientReleaseSeq = Convert.ToDecimal(_currentClietVersionEntity.Naiyo2Char)
            Else
                LogMessageUtility.ErrorMessage("汎用Mからシステムバージョン(現在の端末リリースバージョン)を取得できませんでした。", False)
            End If
        Else
            LogMessageUtility.ErrorMessage("汎用Mからシステムバージョンを取得できませんでした。", False)
        End If

    End Sub
    '---------------------------------------------
    ' 更新開始処理
    '---------------------------------------------
    Private Sub ExecUpdate()
        ' The buttons are disabled and the close guard is set before any check, so a second click
        ' or a close cannot interleave.
        Me.SetUpdating(1)
        ' Reset so a previous run's lock result cannot carry over.
        Me._isServerUpdate = False
        Me._lockRecEntity = Nothing
        Me._currentServerVersionEntity = Nothing
        Me._currentClietVersionEntity = Nothing
        Dim dao As MHanyoMDbManager(Of MHanyoMDbEntity) = New MHanyoMDbManager(Of MHanyoMDbEntity)(SharedInfo)

        '  DBセッションリスト情報取得
        Me.ShowDbSessionGrid()
        ' DBセッションリストの件数が０ではない場合
        If Not Me._currentServerReleaseSeq = Me._latestServerReleaseSeq AndAlso
           MyBindingSourceGrid_DbSession() IsNot Nothing AndAlso
           MyBindingSourceGrid_DbSession().Count > 0 Then
            ' Sessions are re-read just before the transaction. A terminal may have connected
            ' since the confirmation dialogs.
            LogMessageUtility.InfoMessage("スマートCatが使用中です。" & ControlChars.NewLine &
                                          "全端末でスマートCatが起動していないことを確認してから、再度実行してください。", True)
            ' Nothing has been opened yet, so returning to idle needs no rollback.
            Me.SetUpdating(0)
            Return
        End If
        ''-------------------------------------
        '   BEGIN TRANSACTION 
        ''-------------------------------------
        SharedInfo.MyDatabase.BeginTransaction()
        ' The transaction has just begun. The lock is needed only when the server number is
        ' behind; a client-only update runs without it and without _isServerUpdate.
        If Not _currentServerReleaseSeq = _latestServerReleaseSeq Then
            '-------------------------------------
            '  汎用マスターのロック      
            '-------------------------------------
            Try
                ' A lock already held by another terminal raises DataAccessLockException, which is
                ' handled below.
                _lockRecEntity = dao.ReadEntityKey("VERUP_LOCK_REC", True).FirstOrDefault()
                ' Set only after the lock read succeeded.
                Me._isServerUpdate = True
            Catch mExcept As BaseException
                LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(mExcept, ""), False)
                If TypeOf mExcept Is DataAccessLockException Then
                    LogMessageUtility.ErrorMessage("他の端末でサーバーのバージョンアップ中です。" & ControlChars.NewLine &
                                                   "サーバーのバージョンアップが完了してから実施してください。",
                                                   Me._isShowMsg)
                Else
                    LogMessageUtility.ErrorMessage("バージョンアップは中断されました。" & ControlChars.NewLine &
                                                   mExcept.Message, Me._isShowMsg)
                End If
                If SharedInfo.MyDatabase.IsTransaction Then
                    SharedInfo.MyDatabase.Rollback()
                End If
                Me.SetUpdating(0)
                Return
            Catch ex As Exception
                LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
                If SharedInfo.MyDatabase.IsTransaction Then
                    SharedInfo.MyDatabase.Rollback()
                End If
                LogMessageUtility.ErrorMessage("バージョンアップは中断されました。" & ControlChars.NewLine &
                            ex.Message, Me._isShowMsg)
                Me.SetUpdating(2)
                Return
            End Try
        End If
        ' The version rows are re-read inside the transaction. DoWork writes these instances back.
        Dim currentList As List(Of MHanyoMDbEntity) = dao.ReadEntityKey("VERUP_SYS_VERSION", False)
        'サーバーバージョン
        Me._currentServerVersionEntity = currentList.Where(Function(x) x.Key1Char = "1").FirstOrDefault()
        Me._currentClietVersionEntity = currentList.Where(Function(x) x.Key1Char = "2" AndAlso
                                                             UCase(x.Key2Char) = SharedInfo.AppSettings.HostName).FirstOrDefault()

        '-------------------------------------
        '   事前 ファイルクリア
        '-------------------------------------
        Try
            '  作業DOWNLOADディレクトリ
            LogMessageUtility.InfoLineMessage("ダウンロードフォルダのクリア処理 PATH:" & SharedInfo.GetDownloadWorkDirPath(), False)
            ' Download folder: created if missing, otherwise cleared, so stale definition or patch
            ' files cannot be verified or applied.
            If Not Directory.Exists(SharedInfo.GetDownloadWorkDirPath()) Then
                Directory.CreateDirectory(SharedInfo.GetDownloadWorkDirPath())
            Else
                FileIoUtility.DeleteFolder(SharedInfo.GetDownloadWorkDirPath)
            End If
            LogMessageUtility.InfoLineMessage("バックアップフォルダのクリア処理 PATH:" & SharedInfo.GetDownloadWorkDirPath(), False)
            ' The backup folder is never cleared. Each run adds a new time-stamped subfolder.
            If Not Directory.Exists(SharedInfo.GetBackupWorkDirPath) Then
                Directory.CreateDirectory(SharedInfo.GetBackupWorkDirPath)
            End If
            '  作業解凍ディレクトリ
            LogMessageUtility.InfoLineMessage("解凍先フォルダのクリア処理 PATH:" & SharedInfo.GetDownloadWorkDirPath(), False)
            ' The unzip folder must be cleared. ZipFile.ExtractToDirectory throws when a target
            ' file already exists, so leftovers from an earlier run would fail the extract.
            If Not Directory.Exists(SharedInfo.GetZipWorkDirPath) Then
                Directory.CreateDirectory(SharedInfo.GetZipWorkDirPath)
            Else
                FileIoUtility.DeleteFolder(SharedInfo.GetZipWorkDirPath)
            End If
        Catch ioEx As IOException
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ioEx, ""), False)
            LogMessageUtility.InfoLineMessage("作業フォルダのクリア処理で問題が発生しました。" & ControlChars.NewLine &
                                              ioEx.Message, Me._isShowMsg)
            Me.SetUpdating(0)
            If SharedInfo.MyDatabase.IsTransaction Then
                SharedInfo.MyDatabase.Rollback()
            End If
            Return
        Catch ex As Exception
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
            LogMessageUtility.InfoLineMessage("作業フォルダのクリア処理で問題が発生しました。" & ControlChars.NewLine &
                                              ex.Message, Me._isShowMsg)
            Me.SetUpdating(0)
            If SharedInfo.MyDatabase.IsTransaction Then
                SharedInfo.MyDatabase.Rollback()
            End If
            Return
        End Try
        '  実行コードの設定
        Environment.ExitCode = 100
        ' 背景にて更新開始
        pgbUpdate.Minimum = 0
        ' 取得件数分(1更新ファイルコピー、2バックアップ圧縮、3更新ファイル解凍、4更新完了)
        pgbUpdate.Maximum = bdsReleaseList.Count * 3 + 1
        ' The maximum set above equals the exact number of progress reports DoWork makes: one per
        ' definition file, one for the backup, one per download-and-unzip and one per apply. For 4
        ' patches that is 4+1+4+4 = 13 = 4*3+1. ProgressBar.Value throws above Maximum, so change
        ' both together. ExitCode 100 is set just above so the process exits with 100 if it ends
        ' while the worker runs.
        pgbUpdate.Value = 0
        ' ReportProgress throws unless this is True. RaisePcAppendLog and every progress call in
        ' DoWork depend on it.
        bwUpdate.WorkerReportsProgress = True
        ' Overrides the designer's True. DoWork stops through e.Cancel, which RunWorkerCompleted
        ' still sees as Cancelled.
        bwUpdate.WorkerSupportsCancellation = False
        ' The count passed here is read into argValue but not used. DoWork takes the patches from
        ' the bound release list.
        bwUpdate.RunWorkerAsync(bdsReleaseList.Count)

    End Sub

    '---------------------------------------------
    ' バージョン取得(現在バージョン)
    '---------------------------------------------
    Private Function GetCurrentVersion() As List(Of MHanyoMDbEntity)

        ' Returns Nothing without a database connection, which leaves all current values at -1.
        If SharedInfo.MyDatabase Is Nothing Then
            Return Nothing
        End If
        Dim dao As MHanyoMDbManager(Of MHanyoMDbEntity) = New MHanyoMDbManager(Of MHanyoMDbEntity)(SharedInfo)

        Dim currentListAll As List(Of MHanyoMDbEntity) = dao.ReadEntityKey("VERUP_SYS_VERSION", False)
        If currentListAll IsNot Nothing AndAlso currentListAll.Count > 0 Then
            ' AndAlso binds tighter than OrElse. This keeps the server row plus only this host's
            ' client row.
            Return currentListAll.Where(Function(x) x.Key1Char = "1" OrElse
                                                    x.Key1Char = "2" AndAlso
                                                    UCase(x.Key2Char) = SharedInfo.AppSettings.HostName).ToList()
        End If
        Return Nothing
    End Function
    '---------------------------------------------
    ' バージョン取得
    '---------------------------------------------
    Private Function GetLatestVersion() As WkEntityPatch

        Dim retValueEnt As WkEntityPatch = Nothing
        ' Any Nothing from here leaves the latest values at -1 in ShowVersion.
        If SharedInfo.IsLoadError Then
            Return Nothing
        End If
        If SharedInfo.AwsConnection Is Nothing Then
            Return Nothing
        End If

        Try
            ' up-to-date => latest_versionをダウンロード
            Dim fileName As String() = New String() {S3_KEY_LATEST_FILE, SharedInfo.LatestFileNae}
            ' The object key is "up-to-date/<LatestFileNae>". The file is then read from the same
            ' relative path under the download folder.
            Dim awsObjPath As String = String.Join("/", fileName)

            Dim awsDownLoad As AwsDownLoadUtility = New AwsDownLoadUtility(SharedInfo.AwsConnection)
            If awsDownLoad.AwsFileDownLoad(SharedInfo.GetDownloadWorkDirPath, awsObjPath) = False Then
                LogMessageUtility.ErrorMessage(SharedInfo.AwsConnection.ErrType & ":" & SharedInfo.AwsConnection.ErrTypeMsg & ControlChars.NewLine &
                                               SharedInfo.AwsConnection.ErrCode & ":" & SharedInfo.AwsConnection.ErrMsg, False)
                LogMessageUtility.InfoLineMessage("ファイルダウンロード処理で問題が発生しました。", Me._isShowMsg)
                Return Nothing
            End If
            ' ファイルを取得
            Dim srcFilePath As String = Path.Combine(SharedInfo.GetDownloadWorkDirPath(), S3_KEY_LATEST_FILE, SharedInfo.LatestFileNae)
            ' latest_versionを読み
            Return ReadLatestVersion(srcFilePath)
        Catch ex As Exception
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
            LogMessageUtility.InfoLineMessage("ファイルダウンロード処理で問題が発生しました。" & ControlChars.NewLine &
                       ex.Message, Me._isShowMsg)
            Return Nothing
        End Try
    End Function
    Private Function GetUpdateSeqList() As List(Of WkEntityPatch)
        '---------------------------------------------
        '   AWS相対で取得する場合
        '---------------------------------------------

        Dim retValueEnt As List(Of WkEntityPatch) = New List(Of WkEntityPatch)
        If SharedInfo.IsLoadError Then
            Return Nothing
        End If
        If SharedInfo.AwsConnection Is Nothing Then
            Return Nothing
        End If

        Try
            ' list-patches/PatchList.xmlをダウンロード
            Dim fileName As String() = New String() {S3_KEY_PATCHES_LIST_FILE, S3_OBJ_RELEASE_LIST_FILE}
            ' The object key is "list-patches/PatchList.xml".
            Dim awsObjPath As String = String.Join("/", fileName)

            Dim awsDownLoad As AwsDownLoadUtility = New AwsDownLoadUtility(SharedInfo.AwsConnection)
            If awsDownLoad.AwsFileDownLoad(SharedInfo.GetDownloadWorkDirPath, awsObjPath) = False Then
                LogMessageUtility.ErrorMessage(SharedInfo.AwsConnection.ErrType & ":" & SharedInfo.AwsConnection.ErrTypeMsg & ControlChars.NewLine &
                                               SharedInfo.AwsConnection.ErrCode & ":" & SharedInfo.AwsConnection.ErrMsg, False)
                LogMessageUtility.InfoLineMessage("ファイルダウンロード処理で問題が発生しました。", Me._isShowMsg)
                Return Nothing
            End If
            ' resultを読み
            Dim srcFilePath As String = Path.Combine(SharedInfo.GetDownloadWorkDirPath(), S3_KEY_PATCHES_LIST_FILE, S3_OBJ_RELEASE_LIST_FILE)
            Return ReadPatchList(srcFilePath)
        Catch ex As Exception
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
            LogMessageUtility.InfoLineMessage("ファイルダウンロード処理で問題が発生しました。" & ControlChars.NewLine &
                       ex.Message, Me._isShowMsg)
            Return Nothing
        End Try

    End Function

    '---------------------------------------------
    ' バージョンアップ対象のパッチの更新ファイル一覧を取得する
    ' in...
    '   releaseKey - バージョンアップ者キー
    '   destPath - 更新ファイル一覧ファイルの格納先
    ' out...
    '   成功すればList(Of UpdateFile-File Entity)失敗時はnullを返す
    '---------------------------------------------
    Private Function GetUpdateFileList(releaseKey As String, destPath As String) As List(Of WkEntityUpdateFile)
        Dim retValueEnt As List(Of WkEntityUpdateFile) = New List(Of WkEntityUpdateFile)
        If SharedInfo.IsLoadError Then
            Return Nothing
        End If
        If SharedInfo.AwsConnection Is Nothing Then
            Return Nothing
        End If

        Try
            ' The target folder must exist before the download writes into it.
            If Not System.IO.Directory.Exists(destPath) Then
                System.IO.Directory.CreateDirectory(destPath)
            End If

            ' patch-key/UpdateFileList.xmlをダウンロード
            Dim fileName As String() = New String() {releaseKey, S3_OBJ_UPDATE_FILE}
            Dim awsObjPath As String = String.Join("/", fileName)

            Dim awsDownLoad As AwsDownLoadUtility = New AwsDownLoadUtility(SharedInfo.AwsConnection)
            If awsDownLoad.AwsFileDownLoad(destPath, awsObjPath) = False Then
                LogMessageUtility.ErrorMessage(SharedInfo.AwsConnection.ErrType & ":" & SharedInfo.AwsConnection.ErrTypeMsg & ControlChars.NewLine &
                                               SharedInfo.AwsConnection.ErrCode & ":" & SharedInfo.AwsConnection.ErrMsg, False)
                LogMessageUtility.InfoLineMessage("ファイルダウンロード処理で問題が発生しました。", False)
                Return Nothing
            End If
            ' ファイルを取得 
            Dim srcFilePath As String = Path.Combine(destPath, releaseKey, S3_OBJ_UPDATE_FILE)
            ' The read path repeats releaseKey under destPath, matching the object key's folder.
            Return ReadUpdateFileList(srcFilePath)

        Catch ex As Exception
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
            LogMessageUtility.InfoLineMessage("ファイルダウンロード処理で問題が発生しました。" & ControlChars.NewLine &
                       ex.Message, False)
            Return Nothing
        End Try
    End Function
    '---------------------------------------------
    ' バージョンアップ ( リリースバージョンファイル)の取得
    ' in...
    '   srcFilePath - 取得するファイルのフルパス
    ' out...
    '   取得したObject
    '---------------------------------------------
    Private Function ReadLatestVersion(srcFilePath As String) As WkEntityPatch

        Try
            If File.Exists(srcFilePath) Then

                ' A missing file returns Nothing, the same as a read error.
                Return SharedIO.XmlDeSerialize(srcFilePath, GetType(WkEntityPatch))

            Else
                Return Nothing
            End If

        Catch ioEx As IOException
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ioEx, ""), False)
            LogMessageUtility.InfoLineMessage("ファイル読み込み処理で問題が発生しました。" & ControlChars.NewLine &
                                               ioEx.Message, Me._isShowMsg)
            Return Nothing
        Catch ex As Exception
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
            LogMessageUtility.InfoLineMessage("ファイル読み込み処理で問題が発生しました。" & ControlChars.NewLine &
                                               ex.Message, Me._isShowMsg)
            Return Nothing
        End Try
    End Function

    '---------------------------------------------
    ' パッチの一覧を取得
    ' in...
    '   srcFilePath - 取得するファイルのフルパス
    ' out...
    '   取得したObject
    '---------------------------------------------
    Private Function ReadPatchList(srcFilePath As String) As List(Of WkEntityPatch)
        Dim retValueEnt As List(Of WkEntityPatch) = New List(Of WkEntityPatch)

        Try
            If File.Exists(srcFilePath) Then
                Dim retPatchEnt As WkEntityPatchList
                retPatchEnt = SharedIO.XmlDeSerialize(srcFilePath, GetType(WkEntityPatchList))
                ' A list with no entries is returned as Nothing. The release grid then empties and
                ' no update is offered.
                If retPatchEnt Is Nothing OrElse
            retPatchEnt._impDefine.Count = 0 Then
                    Return Nothing
                End If
                Return retPatchEnt.RetFileList
            Else
                Return Nothing
            End If

        Catch ioEx As IOException
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ioEx, ""), False)
            LogMessageUtility.InfoLineMessage("ファイル読み込み処理で問題が発生しました。" & ControlChars.NewLine &
                                               ioEx.Message, Me._isShowMsg)
            Return Nothing
        Catch ex As Exception
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
            LogMessageUtility.InfoLineMessage("ファイル読み込み処理で問題が発生しました。" & ControlChars.NewLine &
                                               ex.Message, Me._isShowMsg)
            Return Nothing
        End Try
    End Function

    '---------------------------------------------
    ' バージョンアップ対象のパッチの更新ファイル一覧を取得する
    ' in...
    '   srcFilePath - 取得するファイルのフルパス
    ' out...
    '   取得したObject
    '---------------------------------------------
    Private Function ReadUpdateFileList(srcFilePath As String) As List(Of WkEntityUpdateFile)
        Dim retValueEnt As List(Of WkEntityUpdateFile) = New List(Of WkEntityUpdateFile)

        Try
            If File.Exists(srcFilePath) Then
                Dim retUpdFileEnt As WkEntityUpdateFileList
                retUpdFileEnt = SharedIO.XmlDeSerialize(srcFilePath, GetType(WkEntityUpdateFileList))
                ' An empty update list also returns Nothing, which DoWork treats as a failed
                ' download.
                If retUpdFileEnt Is Nothing OrElse
            retUpdFileEnt._impDefine.Count = 0 Then
                    Return Nothing
                End If
                Return retUpdFileEnt.RetFileList
            Else
                Return Nothing
            End If

        Catch ioEx As IOException
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ioEx, ""), False)
            LogMessageUtility.InfoLineMessage("ファイル読み込み処理で問題が発生しました。" & ControlChars.NewLine &
                                               ioEx.Message, Me._isShowMsg)
            Return Nothing
        Catch ex As Exception
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
            LogMessageUtility.InfoLineMessage("ファイル読み込み処理で問題が発生しました。" & ControlChars.NewLine &
                                               ex.Message, Me._isShowMsg)
            Return Nothing
        End Try
    End Function

    '---------------------------------------------
    ' パッチバックアップ
    ' 
    '---------------------------------------------
    Private Function patchBackup() As Boolean

        ' The seconds-level stamp gives each run its own folder. ZipFile.CreateFromDirectory
        ' throws if Apath.zip or Dpath.zip already exists in it.
        Dim strSubDir As String = Now.ToString("yyyyMMddHHmmss")
        Dim backupFolderPath As String = Path.Combine(SharedInfo.GetBackupWorkDirPath(), strSubDir)
        LogMessageUtility.InfoLineMessage("バックアップを開始しました。", False)
        ' 当日ディレクトリがなければ作成
        If Not Directory.Exists(backupFolderPath) Then
            Directory.CreateDirectory(backupFolderPath)
        End If

        Try
            ' The database is backed up only for a server update, the only case that runs SQL
            ' patches.
            If _isServerUpdate = True Then
                LogMessageUtility.InfoLineMessage("DBバックアップを開始しました。", False)
                Using frmBackup As New Bond803
                    With frmBackup
                        .SharedInfo = Me.SharedInfo
                        .AutoBackup(backupFolderPath)
                    End With
                End Using
                LogMessageUtility.InfoLineMessage("DBバックアップを終了しました。", False)
            Else
                LogMessageUtility.InfoLineMessage("DBバックアップをスキップしました。", False)
            End If
            LogMessageUtility.InfoLineMessage("ファイルバックアップを開始しました。", False)
            ' complessZip rethrows, so a failed zip makes this method return False.
            Me.complessZip(backupFolderPath)
            LogMessageUtility.InfoLineMessage("ファイルバックアップを終了しました。", False)

        Catch ex As Exception
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
            LogMessageUtility.InfoLineMessage("バックアップ中に問題が発生しました。", False)
            Me.RaisePcAppendLog("バックアップ中に問題が発生しました。")
            Return False
        End Try
        LogMessageUtility.InfoLineMessage("バックアップを終了しました。", False)
        Return True
    End Function
    '---------------------------------------------
    ' パッチダウンロードと解凍
    ' in...
    '   releaseEntity - パッチ情報
    '   UpdFileEnt - 更新ファイル情報
    '---------------------------------------------
    Private Function patchDownloadAndUnzip(releaseEntity As WkEntityPatch, updFileEntity As List(Of WkEntityUpdateFile)) As Boolean

        Dim updFileListPath = Path.Combine(SharedInfo.GetDownloadWorkDirPath())
        Dim releaseUnzip = Path.Combine(SharedInfo.GetZipWorkDirPath(), releaseEntity.ReleaseSeqFormat)

        Try

            If Not Directory.Exists(updFileListPath) Then
                Directory.CreateDirectory(updFileListPath)
            End If
            If Not Directory.Exists(releaseUnzip) Then
                Directory.CreateDirectory(releaseUnzip)
            End If

            ' Files are handled in DetailSeq order. Each unpacks to <zip
            ' folder>\<ReleaseSeqFormat>\<DetailSeqFormat>, the path patchExec reads later.
            For Each updEntity As WkEntityUpdateFile In updFileEntity.OrderBy(Function(x) x.DetailSeq).ToList()

                LogMessageUtility.InfoLineMessage("[リリース番号：" & updEntity.ReleaseSeqFormat & "]-[SEQ：" & updEntity.DetailSeqFormat & "] ファイルダウンロード 開始", False)

                Me.RaisePcAppendLog("[リリース番号：" & updEntity.ReleaseSeqFormat & "]-[SEQ：" & updEntity.DetailSeqFormat & "] ファイルダウンロード中...")
                ' パッチ取得 (1ファイル)
                Dim unzipPath = Path.Combine(SharedInfo.GetZipWorkDirPath(), updEntity.ReleaseSeqFormat, updEntity.DetailSeqFormat)

                If Not Directory.Exists(unzipPath) Then
                    Directory.CreateDirectory(unzipPath)
                End If

                ' ファイルのダウンロード
                Dim fileName As String() = New String() {releaseEntity.PatchKey, updEntity.FilePath}
                Dim awsObjPath As String = String.Join("/", fileName)
                ' The object key is "<PatchKey>/<FilePath>". The hash is then read from the same
                ' relative path under the download folder.
                If New AwsDownLoadUtility(SharedInfo.AwsConnection).AwsFileDownLoad(updFileListPath, awsObjPath) = False Then
                    LogMessageUtility.ErrorLineMessage(SharedInfo.AwsConnection.ErrType & ":" & SharedInfo.AwsConnection.ErrTypeMsg & ControlChars.NewLine &
                                                   SharedInfo.AwsConnection.ErrCode & ":" & SharedInfo.AwsConnection.ErrMsg, False)
                    LogMessageUtility.InfoLineMessage("ファイルダウンロード処理で問題が発生しました。", False)
                    Me.RaisePcAppendLog("ファイルダウロードに失敗：[リリース番号：" & releaseEntity.ReleaseSeqFormat & "]-[SEQ：" & updEntity.DetailSeqFormat & "]")
                    Return False
                End If
                ' ダウンロード後ハッシュチェック
                Dim srcFileName As String = Path.Combine(updFileListPath, releaseEntity.PatchKey, updEntity.FilePath)
                ' The result is lowercase hex without dashes, or empty when the file is missing or
                ' cannot be read.
                Dim sumValue As String = CalcSHA256(srcFileName)
                ' Plain string comparison, so the manifest's Sha256 must be lowercase hex. An
                ' empty result is rejected even when the manifest value is empty too.
                If Not sumValue = updEntity.Sha256 OrElse sumValue = String.Empty Then
                    LogMessageUtility.ErrorLineMessage("FilePath:" & updEntity.FilePath & " sha256:" & updEntity.Sha256 & " :" & sumValue, False)
                    LogMessageUtility.InfoLineMessage("ダウンロードファイルの整合性チェックで問題が発生しました。", False)
                    Me.RaisePcAppendLog("ダウンロードファイルの整合性チェックで問題：[リリース番号：" & releaseEntity.ReleaseSeqFormat & "]-[SEQ：" & updEntity.DetailSeqFormat & "]")
                    Return False
                End If

                LogMessageUtility.InfoLineMessage("[リリース番号：" & updEntity.ReleaseSeqFormat & "]-[SEQ：" & updEntity.DetailSeqFormat & "] ファイルダウンロード 終了", False)

                ' 解凍
                LogMessageUtility.InfoLineMessage("[リリース番号：" & updEntity.ReleaseSeqFormat & "]-[SEQ：" & updEntity.DetailSeqFormat & "] 解凍処理 開始", False)
                ' A file that fails the extract stops this patch before any later file is
                ' downloaded.
                If Not Me.extractZip(srcFileName, unzipPath) Then
                    LogMessageUtility.InfoLineMessage("ダウンロードファイルの解凍で問題が発生しました。", False)
                    Me.RaisePcAppendLog("ダウンロードファイルの解凍に失敗：[リリース番号：" & releaseEntity.ReleaseSeqFormat & "]-[SEQ：" & updEntity.DetailSeqFormat & "]")
                    Return False
                End If
                ' RefKubun "01", "03" and "04" require their AutoExec file in the unpacked folder.
                ' "02" must target UpdateKubun "2" or "3". Anything else is rejected here, before
                ' any patch is applied.
                LogMessageUtility.InfoLineMessage("[リリース番号：" & updEntity.ReleaseSeqFormat & "]-[SEQ：" & updEntity.DetailSeqFormat & "] 解凍処理 終了", False)

                ' チェック
                Select Case updEntity.RefKubun
                    '-- SQL実行
                    Case "01"
                        If File.Exists(Path.Combine(unzipPath, FILE_EXEC_SQL)) Then
                            ' ファイル存在チェック    実行ファイルが存在するかチェック
                        Else
                            LogMessageUtility.ErrorLineMessage("ダウンロードファイルに [" & FILE_EXEC_SQL & "] が含まれていません。", False)
                            LogMessageUtility.InfoLineMessage("解凍ファイルのチェックで問題が発生しました。", False)
                            Me.RaisePcAppendLog("解凍ファイルチェックに失敗：[リリース番号：" & releaseEntity.ReleaseSeqFormat & "]-[SEQ：" & updEntity.DetailSeqFormat & "]")
                            Return False
                        End If
                    '-- ファイルコピー
                    Case "02"
                        ' 更新可能区分チェック
                        If updEntity.UpdateKubun = "2" OrElse
                           updEntity.UpdateKubun = "3" Then
                        Else
                            LogMessageUtility.ErrorLineMessage("反映区分：ファイルコピーに対し、更新先区分の指定が不正です。", False)
                            LogMessageUtility.InfoLineMessage("解凍ファイルのチェックで問題が発生しました。", False)
                            Me.RaisePcAppendLog("解凍ファイルチェックに失敗：[リリース番号：" & releaseEntity.ReleaseSeqFormat & "]-[SEQ：" & updEntity.DetailSeqFormat & "]")
                            Return False
                        End If
                    Case "03"
                        If File.Exists(Path.Combine(unzipPath, FILE_EXEC_BAT)) Then
                            ' ファイル存在チェック    実行ファイルが存在するかチェック
                        Else
                            LogMessageUtility.ErrorLineMessage("ダウンロードファイルに [" & FILE_EXEC_BAT & "] が含まれていません。", False)
                            LogMessageUtility.InfoLineMessage("解凍ファイルのチェックで問題が発生しました。", False)
                            Me.RaisePcAppendLog("解凍ファイルチェックに失敗：[リリース番号：" & releaseEntity.ReleaseSeqFormat & "]-[SEQ：" & updEntity.DetailSeqFormat & "]")
                            Return False
                        End If

                    Case "04"
                        If File.Exists(Path.Combine(unzipPath, FILE_EXEC_PS)) Then
                            ' ファイル存在チェック    実行ファイルが存在するかチェック
                        Else
                            LogMessageUtility.ErrorLineMessage("ダウンロードファイルに [" & FILE_EXEC_PS & "] が含まれていません。", False)
                            LogMessageUtility.InfoLineMessage("解凍ファイルのチェックで問題が発生しました。", False)
                            Me.RaisePcAppendLog("解凍ファイルチェックに失敗：[リリース番号：" & releaseEntity.ReleaseSeqFormat & "]-[SEQ：" & updEntity.DetailSeqFormat & "]")
                            Return False
                        End If
                    Case Else
                        ' 未定義
                        LogMessageUtility.ErrorLineMessage("未定義の反映区分です。 [" & updEntity.RefKubun & "] ", False)
                        LogMessageUtility.InfoLineMessage("解凍ファイルのチェックで問題が発生しました。", False)
                        Me.RaisePcAppendLog("解凍ファイルチェックに失敗：[リリース番号：" & releaseEntity.ReleaseSeqFormat & "]-[SEQ：" & updEntity.DetailSeqFormat & "]")
                        Return False
                End Select

                ' 更新可能区分チェック
                Select Case updEntity.UpdateKubun
                    ' UpdateKubun "1" is allowed only together with RefKubun "01", "03" or "04",
                    ' because "02" above already requires "2" or "3".
                    Case "1", "2", "3"

                    Case Else
                        ' 未定義
                        LogMessageUtility.ErrorLineMessage("未定義の更新先区分です。 [" & updEntity.UpdateKubun & "] ", False)
                        LogMessageUtility.InfoLineMessage("解凍ファイルのチェックで問題が発生しました。", False)
                        Me.RaisePcAppendLog("解凍ファイルチェックに失敗：[リリース番号：" & releaseEntity.ReleaseSeqFormat & "]-[SEQ：" & updEntity.DetailSeqFormat & "]")
                        Return False
                End Select

            Next

        Catch ex As Exception
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
            Return False
        End Try

        Return True

    End Function

    '---------------------------------------------
    ' 実行
    ' in...
    '   updFile - 更新ファイル情報
    '---------------------------------------------
    Private Function patchExec(updFile As List(Of WkEntityUpdateFile)) As Boolean

        Try
            ' The same DetailSeq order as the download, so the paths built here match the unpacked
            ' folders.
            For Each updFileEntity As WkEntityUpdateFile In updFile.OrderBy(Function(x) x.DetailSeq).ToList()

                Dim unzipPath = Path.Combine(SharedInfo.GetZipWorkDirPath(), updFileEntity.ReleaseSeqFormat, updFileEntity.DetailSeqFormat)
                LogMessageUtility.InfoLineMessage("[リリース番号：" & updFileEntity.ReleaseSeqFormat &
                                                  "]-[SEQ：" & updFileEntity.DetailSeqFormat &
                                                  "]-[反映区分：" & updFileEntity.RefKubun & "] 実行開始", False)
                Me.RaisePcAppendLog("[リリース番号：" & updFileEntity.ReleaseSeqFormat & "]-[SEQ：" & updFileEntity.DetailSeqFormat & "] 反映中...")

                ' 更新種別により処理を分ける
                Select Case updFileEntity.RefKubun
                    ' SQL runs only with the server lock held. On a client-only update it is
                    ' skipped, along with its end log line.
                    Case "01"
                        ' 自動反映 SQLの実行
                        If Me._isServerUpdate Then
                            If Not RunSqlFile(Path.Combine(unzipPath, FILE_EXEC_SQL)) Then
                                Return False
                            End If
                        Else
                            Continue For
                        End If

                    ' An update copies the unpacked folder into the application folder ("2") or
                    ' the user setting folder ("3") plus UpdFolderPath, overwriting files of the
                    ' same name.
                    Case "02"
                        ' 手動反映前提の更新ファイル
                        Try
                            Dim updDirPath As String = String.Empty
                            Select Case updFileEntity.UpdateKubun
                                Case "2"
                                    updDirPath = Path.Combine(SharedInfo.PathScAplication, updFileEntity.UpdFolderPath)
                                Case "3"
                                    updDirPath = Path.Combine(SharedInfo.PathScUserSetting, updFileEntity.UpdFolderPath)
                            End Select

                            ' The earlier check limits UpdateKubun to "2" or "3" for this case, so
                            ' updDirPath is set here.
                            RunCopyDirectory(unzipPath, updDirPath)
                        Catch ex As Exception
                            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
                            Return False
                        End Try

                    ' Success means the batch process started and exited. Its exit code is not
                    ' read.
                    Case "03"
                        ' Batの実行
                        If Not RunBatFile(Path.Combine(unzipPath, FILE_EXEC_BAT)) Then
                            Return False
                        End If
                    ' The same rule applies to the PowerShell script: True once the process exits,
                    ' whatever its exit code.
                    Case "04"
                        ' PSの実行
                        If Not RunPsFile(Path.Combine(unzipPath, FILE_EXEC_PS)) Then
                            Return False
                        End If
                End Select

                LogMessageUtility.InfoLineMessage("[リリース番号：" & updFileEntity.ReleaseSeqFormat & "]-[SEQ：" & updFileEntity.DetailSeqFormat & "]-[反映区分：" & updFileEntity.RefKubun & "] 実行終了", False)
            Next

        Catch ex As Exception
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
            Return False
        End Try

        Return True

    End Function

    '---------------------------------------------
    ' プロセスの有無を確認する
    ' in...
    '   プロセス名
    ' return  - False:プロセスが存在しなかった（起動していない）
    '           True :プロセスが存在した （起動している）
    '---------------------------------------------
    Private Function existsRunProcess(processName As String) As Boolean

        '起動中confirm
        Dim iCnt As Integer = 5
        ' It checks up to six times with one-second waits, about five seconds in all. This lets a
        ' closing application exit before the update is refused.
        Do
            Dim pcsList() As System.Diagnostics.Process = System.Diagnostics.Process.GetProcessesByName(processName)
            If pcsList.Count = 0 Then
                Exit Do
            End If
            ' After the fifth wait the process still runs, so it counts as in use.
            If iCnt <= 0 Then
                Return True
            End If
            ' 起動中の場合はウェイトを入れる
            Threading.Thread.Sleep(1000)
            iCnt -= 1
        Loop

        Return False

    End Function

    '---------------------------------------------
    ' SHA256のハッシュ値を計算する
    ' in...
    '   srcFilePath - ハッシュ値を計算するファイルのpath 
    ' out...
    '   計算したSHA256
    '---------------------------------------------
    Private Function CalcSHA256(srcFilePath As String) As String

        Dim hashValue As String = String.Empty
        Try
            If IO.File.Exists(srcFilePath) Then
                Using fs As System.IO.FileStream =
            New System.IO.FileStream(srcFilePath, System.IO.FileMode.Open,
                                     System.IO.FileAccess.Read)
                    Dim sha256 As New System.Security.Cryptography.SHA256CryptoServiceProvider()
                    Dim bytArray As Byte()
                    bytArray = sha256.ComputeHash(fs)
                    sha256.Clear()
                    ' For example, bytes 0A-FF become "0aff". A SHA-256 result is always 64
                    ' characters.
                    hashValue = System.BitConverter.ToString(bytArray).ToLower().
                        Replace("-", "")
                End Using
            End If

        Catch ioEx As System.IO.IOException
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ioEx, ""), False)
            Return String.Empty
        Catch ex As Exception
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
            Return String.Empty
        End Try

        Return hashValue
    End Function

    '---------------------------------------------
    ' Zip圧縮
    ' ・ApathとDpathを圧縮して、それぞれのZipを作る
    ' in...
    '   strFolderPath - 出力先フォルダ
    '---------------------------------------------
    Private Sub complessZip(strFolderPath As String)
        Try
            LogMessageUtility.InfoLineMessage("APATHバックアップを開始しました。バックアップ元：" & SharedInfo.PathScAplication & " バックアップ先：" & Path.Combine(strFolderPath, "Apath.zip"), False)
            ' Entry names use Shift_JIS, matching the extract and SQL encodings here. The source
            ' folder itself is not included as a top-level entry.
            ZipFile.CreateFromDirectory(SharedInfo.PathScAplication, Path.Combine(strFolderPath, "Apath.zip"), CompressionLevel.Optimal, False, Encoding.GetEncoding("shift_jis"))
            LogMessageUtility.InfoLineMessage("DPATHバックアップを開始しました。バックアップ元：" & SharedInfo.PathScUserSetting & " バックアップ先：" & Path.Combine(strFolderPath, "Dpath.zip"), False)
            ZipFile.CreateFromDirectory(SharedInfo.PathScUserSetting, Path.Combine(strFolderPath, "Dpath.zip"), CompressionLevel.Optimal, False, Encoding.GetEncoding("shift_jis"))
        Catch ex As Exception
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
            Throw
        End Try
    End Sub

    '---------------------------------------------
    ' Zip解凍
    ' in...
    '   strZipFilePath - Zipファイル名
    '   strFolderPath -  解凍先フォルダ
    ' return  - 成功:true 失敗:false
    '---------------------------------------------
    Private Function extractZip(strZipFilePath As String, strFolderPath As String) As Boolean
        Try
            If Not Directory.Exists(strFolderPath) Then
                Directory.CreateDirectory(strFolderPath)
            End If
            ' Patch archives are read with Shift_JIS entry names.
            ZipFile.ExtractToDirectory(strZipFilePath, strFolderPath, Encoding.GetEncoding("shift_jis"))

        Catch ex As Exception
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
            Return False
        End Try
        Return True
    End Function

    '---------------------------------------------
    ' SQLの実行
    ' in...
    '   srcFilePath - 取得するファイルのフルパス
    ' return  - 成功:true 失敗:false
    '---------------------------------------------
    Private Function RunSqlFile(srcFilePath As String) As Boolean
        Dim retValue As Boolean = False

        Try
            ' The whole file becomes one SQL text run on SharedInfo.MyDatabase, the connection the
            ' update transaction was begun on.
            Dim sqBuilder As SqlBuilder = New SqlBuilder()
            ' ファイル読み込み
            Using stfr As StreamReader =
            New StreamReader(srcFilePath, Encoding.GetEncoding("shift_jis"))
                ' Peek returns -1 at end of file, so the last line is read even without a trailing
                ' newline.
                Do While stfr.Peek() > -1
                    sqBuilder.AddSqlLine(stfr.ReadLine())
                Loop
            End Using
            ' SQLの実行
            SharedInfo.MyDatabase.ExecuteNonQuery(sqBuilder.ToSql(), DbExecuteMode.Regular)
            retValue = True
        Catch ex As Exception
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
            Return False
        End Try

        Return retValue

    End Function

    '---------------------------------------------
    ' フォルダコピー
    ' in...
    '   sourceDirName : path
    '   destDirName :　復元先
    '---------------------------------------------
    Private Sub RunCopyDirectory(ByVal sourceDirName As String, ByVal destDirName As String)
        Try
            '  コピー 先のフォルダがない場合
            If Not Directory.Exists(destDirName) Then
                ' 存在しないディレクトリは作る
                Directory.CreateDirectory(destDirName)
                ' Attributes are copied only onto newly created folders. Existing folders keep
                ' their own.
                File.SetAttributes(destDirName, File.GetAttributes(sourceDirName))
            End If
            ' The trailing separator lets the plain concatenations below form valid child paths.
            If destDirName(destDirName.Length - 1) <> Path.DirectorySeparatorChar Then
                destDirName = destDirName & Path.DirectorySeparatorChar
            End If
            'ファイルをコピー
            Dim files As String() = Directory.GetFiles(sourceDirName)
            Dim srcFile As String
            For Each srcFile In files
                ' Overwrite is True. Existing files are replaced, and files not in the patch stay.
                File.Copy(srcFile, destDirName & Path.GetFileName(srcFile), True)
            Next srcFile
            '再帰的にディレクトリをコピー
            Dim dirs As String() = Directory.GetDirectories(sourceDirName)
            Dim dir As String
            For Each dir In dirs
                ' Recurses into each subfolder. Any failure rethrows up to patchExec, which
                ' returns False.
                RunCopyDirectory(dir, destDirName & Path.GetFileName(dir))
            Next dir
        Catch ex As Exception
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
            Throw
        End Try
    End Sub

    '---------------------------------------------
    ' PowerShell実行
    ' in...
    '   srcFilePath - 取得するファイルのフルパス
    ' return  - 成功:true 失敗:false
    '---------------------------------------------
    Private Function RunPsFile(srcFilePath As String) As Boolean
        Dim cmdInfo As System.Diagnostics.ProcessStartInfo = New System.Diagnostics.ProcessStartInfo()
        Dim retValue As Boolean = False
        Try
            cmdInfo.FileName = Path.Combine("powershell.exe")
            ' Bypass lets the script run whatever the machine's execution policy.
            cmdInfo.Arguments = Path.Combine("-ExecutionPolicy Bypass -File """ & srcFilePath & """")
            cmdInfo.RedirectStandardOutput = True
            cmdInfo.UseShellExecute = False
            cmdInfo.CreateNoWindow = True
            Dim process As System.Diagnostics.Process = System.Diagnostics.Process.Start(cmdInfo)
            ' プロセス終了まで待機する
            process.WaitForExit()
            retValue = True

        Catch ex As Exception
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
            Return False
        Finally
            cmdInfo = Nothing
        End Try

        Return retValue

    End Function
    '---------------------------------------------
    ' bat実行
    ' in...
    '   srcFilePath - 取得するファイルのフルパス
    ' return  - 成功:true 失敗:false
    '---------------------------------------------
    Private Function RunBatFile(srcFilePath As String) As Boolean
        Dim cmdInfo As System.Diagnostics.ProcessStartInfo = New System.Diagnostics.ProcessStartInfo()
        Dim retValue As Boolean = False
        Try
            ' Starts the .bat file with default settings, so it opens through the shell
            ' association in its own window.
            cmdInfo.FileName = Path.Combine(srcFilePath)
            Dim process As System.Diagnostics.Process = System.Diagnostics.Process.Start(cmdInfo)
            ' プロセス終了まで待機する
            process.WaitForExit()
            retValue = True

        Catch ex As Exception
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
            Return False
        Finally
            cmdInfo = Nothing
        End Try

        Return retValue

    End Function

#End Region


#Region "バッチ処理"
    '---------------------------------------------
    ' 自動処理(パターンA）
    ' 備考
    '   用関数定義(Public function)
    '---------------------------------------------
    Public Sub AutoRun()

        ' Batch entry. The exit code is -1 when versions cannot be read, 0 when there is nothing
        ' to do or the reminder is postponed, and 99 when the form is shown for the update.
        Dim returnVal As Integer = -1
        ' メッセージボックス表示なし
        Me._isShowMsg = False
        '-------------------------------------
        ' 起動
        '-------------------------------------
        LogMessageUtility.InfoLineMessage("バッチ起動 自動実行開始 開始", False)
        If SharedInfo.IsLoadError Then
            LogMessageUtility.InfoLineMessage("バッチ起動 自動実行開始 終了 戻り値(" & returnVal.ToString & ")", False)
            Environment.ExitCode = returnVal
            Application.Exit()
        End If

        '-------------------------------------
        ' 必要なバージョン情報が取得できない場合
        ' 既に更新済みの場合（エラーとせず）
        '-------------------------------------
        ' 最新バージョン情報取得(画面表示領域に押し込む)
        Me.ShowVersion()
        If _currentServerReleaseSeq = Decimal.MinusOne OrElse
           _currentClientReleaseSeq = Decimal.MinusOne OrElse
           _latestServerReleaseSeq = Decimal.MinusOne OrElse
           _latestClientReleaseSeq = Decimal.MinusOne Then
            LogMessageUtility.InfoLineMessage("適用済みまたは最新バージョンが取得できませんでした。", False)
            returnVal = -1
        ElseIf bdsReleaseList Is Nothing OrElse
               bdsReleaseList.Count = 0 OrElse
               (_currentServerReleaseSeq = _latestServerReleaseSeq AndAlso
               _currentClientReleaseSeq = _latestClientReleaseSeq) Then
            LogMessageUtility.InfoLineMessage("更新対象がありません。", False)
            returnVal = 0
        Else
            ' The postpone date is an eight-digit yyyyMMdd string. String comparison matches date
            ' order only because both sides have the same fixed width.
            If Not String.IsNullOrEmpty(SharedInfo.AppConfig.NextConfirmDate) Then
                ' Postponing applies only while server and client match. A terminal behind the
                ' server is always shown the form.
                If SharedInfo.AppConfig.NextConfirmDate > DateTime.Now.ToString("yyyyMMdd") AndAlso
                    _currentServerReleaseSeq = _currentClientReleaseSeq Then
                    LogMessageUtility.InfoLineMessage("更新表示SKIP", False)
                    returnVal = 0
                    GoTo BatchRunEnd
                End If
            End If
            If bdsReleaseList.Count > 0 Then
                If _currentServerReleaseSeq <> _latestServerReleaseSeq OrElse
                  _currentClientReleaseSeq <> _latestClientReleaseSeq Then
                    ' 更新する対象がある
                    LogMessageUtility.InfoLineMessage("更新対象があります。", False)
                    ' 99 routes to the form below instead of exiting.
                    returnVal = 99
                    GoTo BatchRunEnd
                End If
            End If
            returnVal = -1
        End If
BatchRunEnd:
        If returnVal = 99 Then
            'Form表示
            _isShowMsg = True
            ' Modal: the batch call returns only when the user closes the form.
            Me.ShowDialog()
        Else
            LogMessageUtility.InfoLineMessage("バッチ起動 自動実行開始 終了 戻り値(" & returnVal.ToString & ")", False)
            Environment.ExitCode = returnVal
            Application.Exit()
        End If
    End Sub

    '---------------------------------------------
    ' 自動処理(パターンD）
    '   ※パターンAから移動
    '---------------------------------------------
    Public Function VersionCheck() As Integer

        ' Same checks as AutoRun, without the postpone rule or the form. It reports 1 when an
        ' update exists and ends the application with that code.
        Dim returnVal As Integer = -1
        ' メッセージボックス表示なし
        Me._isShowMsg = False
        '-------------------------------------
        ' 起動
        '-------------------------------------
        LogMessageUtility.InfoLineMessage("バッチ起動 バージョンチェック 開始", False)
        If SharedInfo.IsLoadError Then
            LogMessageUtility.InfoLineMessage("バッチ起動 バージョンチェック 終了 戻り値(" & returnVal.ToString & ")", False)
            Environment.ExitCode = returnVal
            Application.Exit()
        End If

        '-------------------------------------
        ' 必要なバージョン情報が取得できない場合
        ' 既に更新済みの場合（エラーとせず）
        '-------------------------------------
        ' 最新バージョン情報取得(画面表示領域に押し込む)
        Me.ShowVersion()
        If _currentServerReleaseSeq = Decimal.MinusOne OrElse
           _currentClientReleaseSeq = Decimal.MinusOne OrElse
           _latestServerReleaseSeq = Decimal.MinusOne OrElse
           _latestClientReleaseSeq = Decimal.MinusOne Then
            LogMessageUtility.InfoLineMessage("適用済みまたは最新バージョンが取得できませんでした。", False)
            returnVal = -1
        ElseIf bdsReleaseList Is Nothing OrElse
               bdsReleaseList.Count = 0 OrElse
               (_currentServerReleaseSeq = _latestServerReleaseSeq AndAlso
               _currentClientReleaseSeq = _latestClientReleaseSeq) Then
            LogMessageUtility.InfoLineMessage("更新対象がありません。", False)
            returnVal = 0
        Else
            If bdsReleaseList.Count > 0 Then
                If _currentServerReleaseSeq <> _latestServerReleaseSeq OrElse
                  _currentClientReleaseSeq <> _latestClientReleaseSeq Then
                    ' 更新する対象がある
                    LogMessageUtility.InfoLineMessage("更新対象があります。", False)
                    ' 1 means an update is pending; the other codes match AutoRun.
                    returnVal = 1
                    GoTo BatchRunEnd
                End If
            End If
            returnVal = -1
        End If
BatchRunEnd:
        LogMessageUtility.InfoLineMessage("バッチ起動 バージョンチェック 終了 戻り値(" & returnVal.ToString & ")", False)
        Environment.ExitCode = returnVal
        Application.Exit()

    End Function

#End Region

#Region "プログレスバー制御メソッド"
    ''' <summary>
    ''' プログレスバー進捗 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub outputDisplay(userStateEnt As WkEntityUserState)

        ' Type "1" adds a log line, "2" sets the progress bar, "3" writes a status into a release
        ' row. Always called on the UI thread.
        Select Case userStateEnt.Type
            Case "1"
                ' ログ出力系
                bdsLogs.Add(New KeyValuePair(Of String, String)("", userStateEnt.Text))
                ' テキストの出力開始位置を最後の行にする 
                dgvLogs.FirstDisplayedScrollingRowIndex = dgvLogs.Rows.Count - 1
                LogMessageUtility.InfoLineMessage(userStateEnt.Text, False)

            Case "2"
                ' プログレスバーの更新
                pgbUpdate.Value = userStateEnt.Value
            Case "3"
                ' リリースSEQ列更新系
                dgvReleaseList.FirstDisplayedScrollingRowIndex = userStateEnt.Value
                ' Column 4 is colStatus, the fifth column added to dgvReleaseList. Value is the
                ' row index.
                dgvReleaseList.Item(4, userStateEnt.Value).Value = userStateEnt.Text
        End Select
    End Sub
    ''' <summary>
    ''' プログレスバーの更新を行う
    ''' </summary>
    ''' <param name="msg">更新処理を行うメッセージ</param>
    ''' <remarks></remarks>
    Protected Sub RaisePcAppendLog(msg As String)
        ' An empty message adds no line.
        If String.IsNullOrEmpty(msg) Then
            Return
        End If
        ' Each line of a multi-line message becomes its own log row.
        Dim logMsg As String() = Split(msg, ControlChars.NewLine)
        For i As Integer = 0 To logMsg.Count - 1
            ' 更新処理
            bwUpdate.ReportProgress(1, getLogEnt(logMsg(i)))
        Next

    End Sub

    Private Function getLogEnt(text As String) As WkEntityUserState
        Return New WkEntityUserState() With {.Type = "1", .Text = text}
    End Function
    Private Function getChangeProgressEnt(value As Integer) As WkEntityUserState
        Return New WkEntityUserState() With {.Type = "2", .Value = value}
    End Function
    Private Function getChangeGridStatusEnt(value As Integer, text As String) As WkEntityUserState
        Return New WkEntityUserState() With {.Type = "3", .Value = value, .Text = text}
    End Function
#End Region

#Region "グリッド表示"
    Private Sub ShowReleaseListGrid()
        '  最新バージョン情報取得
        Dim updateSeqList As List(Of WkEntityPatch) = GetUpdateSeqList()
        ' Keeps releases after the current client number, up to and including the latest, sorted
        ' ascending. For example, with current 100 and latest 130, the list 90,100,110,120,130,140
        ' yields 110,120,130.
        If updateSeqList IsNot Nothing Then
            ' バージョンアップ対象バージョンから
            ' 現在のバージョンより後、最新バージョンまでを対象とする（昇順）
            bdsReleaseList.DataSource = updateSeqList.Where(Function(x) x.ReleaseSeq > _currentClientReleaseSeq And
                                                                        x.ReleaseSeq <= _latestClientReleaseSeq).OrderBy(Function(x) x.ReleaseSeq).ToList()
        Else
            bdsReleaseList.DataSource = Nothing
            'リリースリストデータ取得失敗
        End If
    End Sub
    Private Sub ShowDbSessionGrid()
        '  DBセッション
        Dim dbSessionList As List(Of BnEntity740DbSession) = GetDbSession()
        If dbSessionList IsNot Nothing Then
            '  DBセッション (pidソート)
            bdsDbSession.DataSource = dbSessionList.Where(Function(x) x.ClientAddr <> "999.999.999.999").OrderBy(Function(x) x.Pid).ToList()
        Else
            bdsDbSession.DataSource = Nothing
        End If
    End Sub

    '---------------------------------------------
    ' バインディングソース バージョンアップ対象リリース一覧 データ取得
    '---------------------------------------------
    Private Function MyBindingSourceGrid_ReleaseList() As List(Of WkEntityPatch)
        ' Nothing when the list was reset after a failed download. Callers check for that.
        Return bdsReleaseList.DataSource
    End Function
    '---------------------------------------------
    ' バインディングソース DBセッション一覧 データ取得
    '---------------------------------------------
    Private Function MyBindingSourceGrid_DbSession() As List(Of BnEntity740DbSession)
        Return bdsDbSession.DataSource
    End Function

    '---------------------------------------------
    ' フォルダへの書き込み可否チェック
    ' in...
    '   filePath - チェック対象のフォルダ
    ' return - True:書き込み可 False:書き込み不可
    '---------------------------------------------
    Private Function chkFolderAccess(filePath As String) As Boolean

        ' Opened in append mode, so an existing dummy.tmp in the folder is written to and then
        ' deleted.
        Dim filename As String = System.IO.Path.Combine(filePath, "dummy.tmp")

        Try
            '書き込み処理
            Using sr As StreamWriter =
                New StreamWriter(filename, True, Encoding.GetEncoding("Shift_JIS"))
                sr.WriteLine(Date.Now.ToString("書き込み時刻：HH:mm:ss"))
            End Using
            File.Delete(filename)

        Catch ex As Exception
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
            Return False
        End Try
        Return True

    End Function

    '---------------------------------------------
    ' DBセッション一覧 データ取得
    '---------------------------------------------
    Private Function GetDbSession() As List(Of BnEntity740DbSession)
        ' Returns Nothing without a database connection, but an empty list when no session
        ' matches.
        Dim retList As List(Of BnEntity740DbSession) = New List(Of BnEntity740DbSession)

        If SharedInfo.MyDatabase Is Nothing Then
            Return Nothing
        End If

        Dim sqlBuf As SqlBuilder = New SqlBuilder()

        sqlBuf.Clear()
        sqlBuf.AddSqlLine("Select")
        sqlBuf.AddSqlLine("    *,host(client_addr) as clientAddr")
        sqlBuf.AddSqlLine(" From pg_stat_activity")
        sqlBuf.AddSqlLine(" Where")
        ' Excludes rows with no database, which are not client connections.
        sqlBuf.AddSqlLine("    datid is not null")
        ' Excludes this updater's own connection.
        sqlBuf.AddSqlLine(" and pid <> pg_backend_pid()")
        sqlBuf.AddSqlBind(" and datname  = ", ":P_DATNAME", SharedInfo.DbName, True)
        sqlBuf.AddSqlBind(" and usename = ", ":P_USERNAME", SharedInfo.DbUserName, True)

        ' Only sessions with an empty application_name are counted.
        sqlBuf.AddSqlLine(" and application_name = ''")
        sqlBuf.AddSqlLine(" order by")
        sqlBuf.AddSqlLine(" pid")

        SharedInfo.MyDatabase.AddBindInfo(sqlBuf)
        Using reader As AbstractDataReader =
         SharedInfo.MyDatabase.ExecuteReader(sqlBuf.ToSql(), DbExecuteMode.SystemRegistration)

            If Not reader.HasRows() Then
                Return retList
            End If

            While reader.Read()
                Dim rEnt As New BnEntity740DbSession With
                {
                    .DatName = reader.ItemStr("datname"),
                    .Pid = reader.ItemDec("pid"),
                    .UseName = reader.ItemStr("usename"),
                    .ApplicationName = reader.ItemStr("application_name"),
                    .BackendStart = reader.ItemStr("backend_start"),
                    .ClientAddr = If(reader.ItemStr("clientAddr") = "::1" OrElse
                                     reader.ItemStr("clientAddr") = SharedInfo.DbAddress OrElse
                                     reader.ItemStr("clientAddr") = SharedInfo.AppSettings.HostIpAddress OrElse
                                     String.IsNullOrEmpty(reader.ItemStr("clientAddr")),
                                     "999.999.999.999",
                                     reader.ItemStr("clientAddr"))
                     }
                retList.Add(rEnt)

            End While
        End Using
        Return retList
    End Function

#End Region

End Class

' A database maintenance form that runs one of three jobs, chosen by radio buttons: back up to a
' dump file in a chosen folder, restore from that folder, or gather schema statistics. The first
' function button dispatches on the checked radio button, and each job first validates the form
' and asks the user to confirm. Backup and restore hand the folder and fixed file names to a
' Bond803Bkup dialog that runs the job. AutoBackup runs the same backup from outside the form,
' with no validation or confirmation.
Imports System.IO
Imports LorvaNex
Public Class Bond803
    Private Const FILE_NAME_DUMP As String = "SlipPrintSystem.dmp.gz"
    Private Const FILE_NAME_LOG As String = "SlipPrintSystem.log"
    Private Const FILE_NAME_LOG_RESTORE As String = "SlipPrintSystemRestore.log"

    ''' <summary>
    ''' Set to True by AutoBackup and not reset anywhere in this class.
    ''' </summary>
    Private _isAuto As Boolean = False

#Region "Sub Functions"
    'コントロールの状態を初期化します
    Private Sub ControlInit()
        MyControlClear(Me)

        ' The save directory and mode are set before ReadFileSetting, so the last saved folder is
        ' loaded from the user setting path.
        fbdDump.FolderPathSaveDir = SharedInfo.GetUserSettingPath
        fbdDump.FolderPathSaveDirMode = DravaLia.Forms.FolderBrowserDialogExBase.FolderPathSaveDirModeList.File

        fbdDump.ReadFileSetting()
    End Sub

    'コントロールのバインドを行います
    Private Sub ControlBaind()

    End Sub

    'エラーをチェックします
    Private Function ErrorCheckExport() As Boolean
        Me.MyErrorClear()

        If Me.MyErrorCheck(Me.pnlBody) = False Then
            Return False
        End If

        Return True
    End Function
#End Region

#Region "Event Functions"
    ''' <summary>
    ''' Repeats the folder dialog setup from ControlInit, so a cleared form reloads the saved
    ''' folder.
    ''' </summary>
    Private Sub Boundary_MyControlCleared(sender As Object, e As DravaLia.Forms.MyControlClearedEventArgs) Handles Me.MyControlCleared
        fbdDump.FolderPathSaveDir = SharedInfo.GetUserSettingPath
        fbdDump.FolderPathSaveDirMode = DravaLia.Forms.FolderBrowserDialogExBase.FolderPathSaveDirModeList.File
        fbdDump.ReadFileSetting()
    End Sub
    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ControlInit()
        ControlBaind()
    End Sub

    Private Sub btnFolder_Click(sender As Object, e As EventArgs) Handles btnFolder.Click
        fbdDump.ShowDialog(True, Me)

        ' Revalidates the path box right after the dialog, so its error state matches the folder
        ' just picked.
        Me.txtExport.ErrorCheck()
    End Sub

    Private Sub rdoProcTypeBackup_CheckedChanged(sender As Object, e As EventArgs) Handles rdoProcTypeBackup.CheckedChanged, rdoProcTypeRestore.CheckedChanged
        ' Backup and restore both read and write the folder, so the path is required and shown for
        ' either.
        txtExport.IsMustInput = True
        ChangedExportView(True)
    End Sub

    Private Sub rdoProcTypeGather_CheckedChanged(sender As Object, e As EventArgs) Handles rdoProcTypeGather.CheckedChanged
        ' Gathering never uses the folder, so the path becomes optional and hidden, and validation
        ' passes without one.
        Me.txtExport.IsMustInput = False
        ChangedExportView(False)
    End Sub

    Private Sub ChangedExportView(pMode As Boolean)
        Me.txtExport.Visible = pMode
        Me.LabelEx3.Visible = pMode
        Me.btnFolder.Visible = pMode
        Me.lblRestoreInfo.Visible = pMode
    End Sub

    '第一ボタンクリック前処理
    Private Sub bntFnc01_ClickBefore(sender As Object, e As DravaLia.Forms.ButtonClickBeforeEventArgs) Handles btnFnc01.ClickBefore
        ' Only gathering uses the button's own wait window. Backup and restore show a Bond803Bkup
        ' dialog instead.
        If Me.rdoProcTypeBackup.Checked = True Then
            Me.btnFnc01.ShowWaitWindow = DravaLia.Forms.ButtonExBase.ShowWaitWindowList.False
        ElseIf Me.rdoProcTypeRestore.Checked = True Then
            Me.btnFnc01.ShowWaitWindow = DravaLia.Forms.ButtonExBase.ShowWaitWindowList.False
        ElseIf Me.rdoProcTypeGather.Checked = True Then
            Me.btnFnc01.ShowWaitWindow = DravaLia.Forms.ButtonExBase.ShowWaitWindowList.True
        End If
    End Sub

    '第一ボタンクリック時処理
    Private Sub btnFnc01_Click(sender As Object, e As EventArgs) Handles btnFnc01.Click
        If Me.rdoProcTypeBackup.Checked = True Then
            Dim lHt = LorvaNex.LogWriterUtility.LogAdd("ファイルパス", txtExport.Text, Nothing)
            LorvaNex.LogWriterUtility.LogInfo("バックアップを行います。", lHt)
            DbBackUp()
        ElseIf Me.rdoProcTypeRestore.Checked = True Then
            ' The Bond901 dialog acts as the restore confirmation. The restore runs only when it
            ' reports IsCheckOk, and the Using block disposes it either way.
            Using openForm As New Bond901 With {
                .SharedInfo = SharedInfo
            }
            openForm.ShowDialog()

            If openForm.IsCheckOk Then
                ' ログ出力 
                Dim lHt = LorvaNex.LogWriterUtility.LogAdd("ファイルパス", txtExport.Text, Nothing)
                LorvaNex.LogWriterUtility.LogInfo("復元を行います。", lHt)

                DbRestore()
            End If
            End Using

        ElseIf Me.rdoProcTypeGather.Checked = True Then
            LorvaNex.LogWriterUtility.LogInfo("データベースの不要領域の回収とデータベースの解析を行っています。")
            DbGather()
        End If
    End Sub

    ' DBバックアップ処理
    Private Sub DbBackUp()
        ' Validation errors are shown only when IsMyError is set. Either way the backup stops.
        If Not ErrorCheckExport() Then
            If Me.IsMyError Then
                Me.MyErrorShow()
            End If
            Exit Sub
        End If

        ' 上書き処理確認
        Dim msg As String
        ' TrimEnd removes any trailing separators before one is added. For example, "C:\dump\"
        ' becomes "C:\dump\SlipPrintSystem.dmp.gz", the same path that "C:\dump" gives.
        If Not File.Exists(txtExport.Text.TrimEnd(IO.Path.DirectorySeparatorChar) _
                           & Path.DirectorySeparatorChar & FILE_NAME_DUMP) Then
            msg = "処理を開始します。" & vbCrLf & "実行してもよろしいですか？"
        Else
            msg = "指定されたファイルは既に存在します。" & vbCrLf & "上書きしてもよろしいですか？"
        End If
        If (DravaLia.Forms.MessageBoxExBase.ShowQues(msg) = Windows.Forms.DialogResult.No) Then
            Exit Sub
        End If

        ' The backup itself runs inside this dialog, with the folder and the dump and log file
        ' names passed as properties.
        Using frmWait As New Bond803Bkup
            frmWait.SharedInfo = SharedInfo
            frmWait.ExportPath = txtExport.Text
            frmWait.FileNameDump = FILE_NAME_DUMP
            frmWait.FileNameLog = FILE_NAME_LOG
            frmWait.ShowDialogHide(Me)
        End Using

        '値を保持します
        Me.fbdDump.SaveFolderSetting()

        '最初の入力エリアへカーソルを移動
        Me.Activate()
        Me.InputAreaMoveFirst()
    End Sub

    ' DBリカバリ処理
    Private Sub DbRestore()
        If Not ErrorCheckExport() Then
            If Me.IsMyError Then
                Me.MyErrorShow()
            End If
            Exit Sub
        End If

        ' バックアップが書いたダンプから復元します
        Using frmWait As New Bond803Bkup With {
                .SharedInfo = SharedInfo,
                .ExportPath = txtExport.Text,
                .FileNameDump = FILE_NAME_DUMP,
                .FileNameLog = FILE_NAME_LOG_RESTORE,
                .IsRestore = True
            }
            frmWait.ShowDialogHide(Me)
        End Using

        '値を保持します
        Me.fbdDump.SaveFolderSetting()

        '最初の入力エリアへカーソルを移動
        Me.Activate()
        Me.InputAreaMoveFirst()
    End Sub

    '不要エリア回収処理
    Private Sub DbGather()
        If Not ErrorCheckExport() Then
            If Me.IsMyError Then
                Me.MyErrorShow()
            End If
            Exit Sub
        End If

        If (DravaLia.Forms.MessageBoxExBase.ShowQues(DravaLia.EnumType.MsgEnumQuestion.Starting) = Windows.Forms.DialogResult.No) Then
            Exit Sub
        End If

        ' The Finally block closes the wait window even when GatherSchemaStats throws. In that
        ' case the success message is skipped.
        Me.btnFnc01.WaitWindowLoad()
        Try
            Me.btnFnc01.WaitWindowMessage = "データベースの不要領域の回収とデータベースの解析を行っています。"
            Dim dbE As New Manager.DatabaseEntityManagerBase.DbEntityManagerPub(SharedInfo)
            dbE.GatherSchemaStats()
        Finally
            Me.btnFnc01.WaitWindowClose()
        End Try

        '最初の入力エリアへカーソルを移動
        Me.InputAreaMoveFirst()

        DravaLia.Forms.MessageBoxExBase.ShowInformation(DravaLia.EnumType.MsgEnumInformation.Success)
    End Sub

    ''' <summary>
    ''' Needs no form input: the folder comes from the argument, and there is no validation or
    ''' confirmation prompt.
    ''' </summary>
    Public Sub AutoBackup(ByVal path As String)
        Dim lHt = LogWriterUtility.LogAdd("ファイルパス", path, Nothing)
        LogWriterUtility.LogInfo("バックアップを行います。", lHt)

        _isAuto = True
        ' Creates the folder when it is missing, so the dump can be written to a new path.
        If Not Directory.Exists(path) Then
            Directory.CreateDirectory(path)
        End If

        ' IsAuto is passed to the dialog. Unlike DbBackUp, the folder setting is not saved
        ' afterward.
        Using frmWait As New Bond803Bkup With {
                .SharedInfo = SharedInfo,
                .ExportPath = path,
                .FileNameDump = FILE_NAME_DUMP,
                .FileNameLog = FILE_NAME_LOG,
                .IsAuto = True
            }
            frmWait.ShowDialogHide(Me)
        End Using

    End Sub
#End Region

End Class

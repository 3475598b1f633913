' Runs one S3 upload, download, listing or delete, either from the Run button or automatically
' when the program is started with command-line arguments. ScAws_Load maps positional arguments
' onto the text boxes and radio buttons, then clicks Run. BtnRun_Click validates the panel and
' builds one AwsConnection from the text boxes. It checks that connection and hands it to the
' upload, download or operation utility picked by the radio buttons. The outcome is kept in
' _returnValue, "0" for success and "1" for failure, and the two CheckedChanged handlers keep the
' shown fields in step with the selected mode. Option Compare Text makes the string comparisons
' here case-insensitive, so ".ZIP" triggers extraction just as ".zip" does.
Option Compare Text

Imports Amazon
Imports Amazon.Runtime
Imports Amazon.S3
Imports Amazon.S3.Model
Imports Ionic.Zip
Imports Sc_Aws.Utility
Imports Sc_Aws.MyApplication
Imports System.IO
Imports LorvaNex
Imports DravaLia.Forms
Imports DravaLia.Utility

Public Class ScAws
    Inherits Sc_Aws.Forms.FormEx

    Private _sysMode As String()

    ''' <summary>戻り値</summary>
    Private _returnValue As String = "0"
    ''' <summary>戻り値</summary>
    Public ReadOnly Property ReturnValue() As String
        Get
            Return Me._returnValue
        End Get
    End Property
    ''' <summary>
    ''' 実行
    ''' </summary>
    Private Sub BtnRun_Click(sender As Object, e As EventArgs) Handles btnRun.Click

        ' Only a NullReferenceException from validation becomes a logged failure; any other
        ' exception is rethrown to the caller unchanged.
        Try

            '入力エラーチェック
            If Not Me.MyErrorCheck(Me.pnlAWS) Then
                ' Validation failed, so failure is recorded and the collected errors are shown
                ' before any AWS work starts.
                Me._returnValue = "1"
                Me.MyErrorShow()
                Exit Sub
            End If

        Catch exNull As NullReferenceException
            Dim log As Hashtable = LogWriterUtility.LogAdd("xxエラー", exNull.Message)
            LogWriterUtility.LogInfo("実行に失敗しました。", log)

            Me._returnValue = "1"
            Exit Sub
        Catch ex As Exception
            Throw
        End Try

        Try

            ' One connection object is shared by every branch below, and its ErrMsg is what each
            ' failure branch writes to the log.
            Dim _Connect As AwsConnection = New AwsConnection With {
            .ProProxyAuthTypeCode = "0",
            .ProProxyUserName = Me.txtProxyUserName.Text,
            .ProProxyPassword = Me.txtProxyPassword.Text,
            .ProAccessKey = Me.txtAccessKey.Text,
            .ProSecretKey = Me.txtSecretKey.Text,
            .ProBucketName = Me.txtBucketName.Text,
            .ProKey = Me.txtKey.Text,
            .BlnS3ClientDispose = True,
            .BlnS3ClientChk = True
            }
            ' A failed client check ends the run before the setting check or any transfer.
            If Not _Connect.BlnS3ClientChk Then
                Me._returnValue = "1"
                Dim log As Hashtable = LogWriterUtility.LogAdd("AWS接続エラー", _Connect.ErrMsg)
                LogWriterUtility.LogInfo("AWS接続に失敗しました。", log)
                MessageBoxExBase.ShowError("AWS接続に失敗しました。")
                Exit Sub
            End If

            ' The setting check runs before the mode branch, so its failure stops uploads,
            ' downloads, listings and deletes alike, even though it is logged as an upload error.
            If Not _Connect.AwsGetSettingChk() Then
                Me._returnValue = "1"
                Dim log As Hashtable = LogWriterUtility.LogAdd("アップロードエラー", _Connect.ErrMsg)
                LogWriterUtility.LogInfo("AWSアップロードに失敗しました。", log)
                MessageBoxExBase.ShowError("AWSアップロードに失敗しました。")
                Exit Sub
            End If

            ' The mode radio buttons are tested in the order upload, download, delete; if none is
            ' checked, nothing is sent and the run still ends as a success.
            If Me.rdbUpLoad.Checked Then
                Dim _AwsUpLoadUtility As New AwsUpLoadUtility(_Connect)

                If Not _AwsUpLoadUtility.AwsFilePutObject(Me.txtUpLoadFile.Text) Then
                    ' Every failure path, including the connection check, the setting check and
                    ' the catch blocks, sets "1" before exiting.
                    Me._returnValue = "1"

                    Dim log As Hashtable = LogWriterUtility.LogAdd("アップロードエラー", _Connect.ErrMsg)
                    LogWriterUtility.LogInfo("AWSアップロードに失敗しました。", log)
                    MessageBoxExBase.ShowError("AWSアップロードに失敗しました。")
                    Exit Sub
                End If
            ElseIf Me.rdbDownLoad.Checked Then
                Dim _AwsDownLoadUtility As New AwsDownLoadUtility(_Connect)

                If Me.rdbFile.Checked Then
                    ' On a False return, the utility's message is read back from the shared
                    ' connection's ErrMsg.
                    If Not _AwsDownLoadUtility.AwsFileDownLoad(Me.txtDownLoadFolder.Text, Me.txtDownLoadFileName.Text) Then
                        Me._returnValue = "1"

                        Dim log As Hashtable = LogWriterUtility.LogAdd("ダウンロードエラー", _Connect.ErrMsg)
                        LogWriterUtility.LogInfo("AWSダウンロードに失敗しました。", log)
                        MessageBoxExBase.ShowError("AWSダウンロードに失敗しました。")
                        Exit Sub
                    Else
                        '拡張子が.zipの場合解凍して展開する
                        If Path.GetExtension(Me.txtDownLoadFileName.Text) = ".zip" Then
                            Dim filepath = Path.Combine(Me.txtDownLoadFolder.Text, Me.txtDownLoadFileName.Text)
                            Dim extractCd = Path.Combine(Me.txtDownLoadFolder.Text, Path.GetFileNameWithoutExtension(Me.txtDownLoadFileName.Text))
                            Dim zipUtility As New LibZipUtility
                            zipUtility.extractZip(filepath, extractCd)
                        End If
                    End If
                ElseIf Me.rdbFolder.Checked Then
                    If Not _AwsDownLoadUtility.AwsFolderDownLoad(Me.txtDownLoadFolder.Text) Then
                        Me._returnValue = "1"

                        Dim log As Hashtable = LogWriterUtility.LogAdd("ダウンロードエラー", _Connect.ErrMsg)
                        LogWriterUtility.LogInfo("AWSダウンロードに失敗しました。", log)
                        MessageBoxExBase.ShowError("AWSダウンロードに失敗しました。")
                        Exit Sub
                    End If
                ElseIf Me.rdbFileList.Checked Then
                    ' The listing passes the FileExtension box's text as its filter. Nothing here
                    ' treats a Nothing or empty result as a failure, so the run ends as a success
                    ' with no list shown.
                    Dim _AwsOperationUtility As New AwsOperationUtility(_Connect)
                    Dim fileList = _AwsOperationUtility.AwsGetFileListObjectsV2(Me.txtDownLoadFileName.Text)
                    If fileList IsNot Nothing AndAlso fileList.Count > 0 Then
                        Dim files = ""
                        ' Each name is followed by CRLF, so a.csv and b.csv build "a.csv" CRLF
                        ' "b.csv" CRLF and the box shows one name per line.
                        For Each file In fileList
                            files += file + vbCrLf
                        Next
                        If String.IsNullOrEmpty(files) = False Then
                            MsgBox(files, vbInformation)
                        End If
                    End If
                End If
            ElseIf Me.rdbDelete.Checked Then

                Dim _AwsOperationUtility As New AwsOperationUtility(_Connect)

                ' Delete takes the object name from the same FileName box that the download branch
                ' uses.
                If Not _AwsOperationUtility.AwsFileDelete(Me.txtDownLoadFileName.Text) Then
                    Me._returnValue = "1"

                    Dim log As Hashtable = LogWriterUtility.LogAdd("削除エラー", _Connect.ErrMsg)
                    LogWriterUtility.LogInfo("AWSファイル削除に失敗しました。", log)
                    MessageBoxExBase.ShowError("AWSファイル削除に失敗しました。")
                    Exit Sub
                End If

            End If

        Catch ex As AmazonS3Exception
            ' AmazonS3Exception is caught before the general handler so its ErrorCode can be added
            ' to the log. All three handlers log the full exception, set "1" and show the same
            ' connection-failure message.
            LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(ex, ""))
            Me._returnValue = "1"
            Dim log As Hashtable = LogWriterUtility.LogAdd("s3exエラー", ex.Message)
            log.Add("s3exエラーコード：", ex.ErrorCode)
            LogWriterUtility.LogInfo("AWS接続に失敗しました。", log)

            MsgBox("AWS接続に失敗しました。", vbExclamation)
            Exit Sub
        Catch ex As System.InvalidOperationException
            LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(ex, ""))
            Me._returnValue = "1"
            Dim log As Hashtable = LogWriterUtility.LogAdd("xxエラー", ex.Message)
            LogWriterUtility.LogInfo("AWS接続に失敗しました。", log)

            MsgBox("AWS接続に失敗しました。", vbExclamation)
            Exit Sub
        Catch ex As Exception
            LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(ex, ""))
            Me._returnValue = "1"
            Dim log As Hashtable = LogWriterUtility.LogAdd("exエラー", ex.Message)
            LogWriterUtility.LogInfo("AWS接続に失敗しました。", log)

            MsgBox("AWS接続に失敗しました。", vbExclamation)
            Exit Sub
        End Try

        ' Reached only when no branch exited early and no exception was caught.
        Dim Log1 As Hashtable = LogWriterUtility.LogAdd("AWS送受信処理", "")
        LogWriterUtility.LogInfo("AWS送受信処理が終了しました。", Log1)

        Me._returnValue = "0"

        MsgBox("AWS送受信処理が終了しました。", vbInformation Or vbOKOnly)

    End Sub


    Private Sub BtnUpDwLoadFile_Click(sender As Object, e As EventArgs) Handles btnUpDwLoadFile.Click

        ' Upload mode opens the file picker and download mode the folder picker; in delete mode
        ' the button does nothing.
        If Me.rdbUpLoad.Checked Then
            ofdUpLoad.ShowDialog(False)
        End If

        If Me.rdbDownLoad.Checked Then
            fbdDownLoad.ShowDialog(False)
        End If

    End Sub

    Private Sub ScAws_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Log1 As Hashtable = LogWriterUtility.LogAdd("バージョン", SharedApplication.GetVersionForAssembly)
        LogWriterUtility.LogInfo("AWS接続処理開始しました。", Log1)

        ' args(0) is the program path, so args(1) is the mode: "1" means upload and "0" means
        ' download.
        Dim args As String() = Environment.GetCommandLineArgs()

        If args.Length > 1 Then
            If args(1) = "1" Then
                ' Checking the radio button fires RdbUpDwLoad_CheckedChanged, so the layout
                ' switches before the fields are filled.
                Me.rdbUpLoad.Checked = True
                Select Case args.Length
                    ' Seven arguments mean no proxy: access key, secret key, bucket, key and
                    ' upload file. Eleven arguments put proxy host, port, user and password in
                    ' front of those.
                    Case 7
                        Me.txtAccessKey.Text = args(2)
                        Me.txtSecretKey.Text = args(3)
                        Me.txtBucketName.Text = args(4)
                        Me.txtKey.Text = args(5)
                        Me.txtUpLoadFile.Text = args(6)
                    Case 11
                        Me.txtProxyHost.Text = args(2)
                        Me.txtProxyPort.Text = args(3)
                        Me.txtProxyUserName.Text = args(4)
                        Me.txtProxyPassword.Text = args(5)

                        Me.txtAccessKey.Text = args(6)
                        Me.txtSecretKey.Text = args(7)
                        Me.txtBucketName.Text = args(8)
                        Me.txtKey.Text = args(9)
                        Me.txtUpLoadFile.Text = args(10)
                    Case Else
                        ' An unexpected argument count leaves the form open for manual use without
                        ' running.
                        Exit Sub
                End Select
            ElseIf args(1) = "0" Then
                Me.rdbDownLoad.Checked = True

                Select Case args.Length
                    ' Download takes exactly nine arguments: proxy host and port with no proxy
                    ' user or password, then the keys, bucket, folder and file name. The
                    ' sub-option is whichever of rdbFile, rdbFolder and rdbFileList is already
                    ' checked.
                    Case 9
                        Me.txtProxyHost.Text = args(2)
                        Me.txtProxyPort.Text = args(3)
                        Me.txtAccessKey.Text = args(4)
                        Me.txtSecretKey.Text = args(5)
                        Me.txtBucketName.Text = args(6)
                        Me.txtDownLoadFolder.Text = args(7)
                        Me.txtDownLoadFileName.Text = args(8)
                    Case Else
                        Exit Sub
                End Select
            End If

            ' Also reached when args(1) is neither "1" nor "0"; in that case Run uses whatever the
            ' form already holds.
            Me.btnRun.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Runs for both the radio button losing its check and the one gaining it, so it reads the
    ''' current Checked states instead of the sender.
    ''' </summary>
    Private Sub RdbUpDwLoad_CheckedChanged(sender As Object, e As EventArgs) Handles rdbUpLoad.CheckedChanged, rdbDownLoad.CheckedChanged, rdbDelete.CheckedChanged
        If Me.rdbUpLoad.Checked Then
            Me.pnlTani.Visible = False

            Me.lblUpLoadFile.Text = "UpLoadFile"

            Me.txtUpLoadFile.Visible = True
            Me.txtUpLoadFile.Enabled = True

            Me.btnUpDwLoadFile.Enabled = True

            Me.txtDownLoadFolder.Visible = False

            Me.lblDownLoadFileName.Visible = False
            Me.txtDownLoadFileName.Visible = False
        End If


        If Me.rdbDownLoad.Checked Then

            Me.pnlTani.Visible = True

            ' Download reuses lblUpLoadFile as the folder caption and shows txtDownLoadFolder in
            ' place of txtUpLoadFile.
            Me.lblUpLoadFile.Text = "DwLoadFolder"
            Me.txtUpLoadFile.Visible = False

            Me.btnUpDwLoadFile.Enabled = True
            Me.txtDownLoadFolder.Visible = True

            If Me.rdbFile.Checked Then
                Me.lblDownLoadFileName.Text = "FileName"
                Me.lblDownLoadFileName.Visible = True
                Me.lblDownLoadFileName.IsMustTitleLabel = True
                Me.txtDownLoadFileName.Visible = True
                Me.txtDownLoadFileName.IsMustInput = True

            ElseIf Me.rdbFolder.Checked Then
                Me.lblDownLoadFileName.Visible = False
                Me.txtDownLoadFileName.Visible = False
            ElseIf Me.rdbFileList.Checked Then
                Me.lblDownLoadFileName.Text = "FileExtension"
                Me.lblDownLoadFileName.Visible = True
                Me.lblDownLoadFileName.IsMustTitleLabel = False
                Me.txtDownLoadFileName.Visible = True
                Me.txtDownLoadFileName.IsMustInput = False
            End If
        End If

        If Me.rdbDelete.Checked Then

            Me.pnlTani.Visible = False

            ' Delete keeps txtUpLoadFile shown but disabled, and the FileName box supplies the
            ' object to delete.
            Me.txtUpLoadFile.Enabled = False
            Me.txtUpLoadFile.Visible = True

            Me.txtDownLoadFolder.Visible = False

            Me.lblDownLoadFileName.Visible = True
            Me.txtDownLoadFileName.Visible = True
        End If

    End Sub

    Private Sub RdbTani_CheckedChanged(sender As Object, e As EventArgs) Handles rdbFolder.CheckedChanged, rdbFile.CheckedChanged, rdbFileList.CheckedChanged
        ' Enabled is reset first so that leaving FileList turns the folder box and browse button
        ' back on.
        Me.txtDownLoadFolder.Enabled = True
        Me.btnUpDwLoadFile.Enabled = True

        ' pnlTani is made visible only in download mode, so outside it the file-name fields stay
        ' hidden whichever sub-option changes.
        If Me.pnlTani.Visible Then
            If Me.rdbFile.Checked Then
                Me.lblDownLoadFileName.IsMustTitleLabel = True
                Me.txtDownLoadFileName.IsMustInput = True
                Me.lblDownLoadFileName.Text = "FileName"
                Me.lblDownLoadFileName.Visible = True
                Me.txtDownLoadFileName.Visible = True
            End If

            If Me.rdbFolder.Checked Then
                Me.lblDownLoadFileName.Visible = False
                Me.txtDownLoadFileName.Visible = False
            End If

            If Me.rdbFileList.Checked Then
                Me.lblDownLoadFileName.IsMustTitleLabel = False
                Me.txtDownLoadFileName.IsMustInput = False
                ' A listing reads only the extension filter, so the folder box and browse button
                ' are disabled.
                Me.txtDownLoadFolder.Enabled = False
                Me.btnUpDwLoadFile.Enabled = False

                Me.lblDownLoadFileName.Text = "FileExtension"
                Me.lblDownLoadFileName.Visible = True
                Me.txtDownLoadFileName.Visible = True
            End If
        Else
            Me.lblDownLoadFileName.Visible = False
            Me.txtDownLoadFileName.Visible = False
        End If

    End Sub


End Class

Option Compare Text

Imports System.IO
Imports System.Xml.Serialization
Imports GetScInfoForAWS.Consts.Db
Imports GetScInfoForAWS.Consts.Status
Imports GetScInfoForAWS.Entity.WorkEntity
Imports GetScInfoForAWS.Utility
Imports DravaLia.Forms
Imports LorvaNex

''' <summary>
''' 管理情報収集ツール（AWS）メイン画面。
''' 自動運転（引数2つ）は表示と同時に収集して閉じる。手動は 実行／設定／終了。
''' </summary>
Public Class Bond720

    Public _sysAuto As String = sysAuto.sysAuto_Syudou
    Public _sysMode As String = sysMode.sysMode_All
    Public _errorFlag As String = "0"

    Private _errorMsg As String = ""

#Region "画面処理"

    Private Sub Bond720_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If _sysAuto = sysAuto.sysAuto_Auto Then
            '自動運転時はダイアログを出さずログのみ
            If Not GetInfoRun() Then LogWriterUtility.LogError(_errorMsg)
            Me.Close()
            Exit Sub
        End If
        '設定ファイルにエラーがある間は実行できない（設定の更新で解除）
        Me.btnRun.Enabled = (_errorFlag = "0")
    End Sub

    Private Sub btnRun_Click(sender As Object, e As EventArgs) Handles btnRun.Click
        If GetInfoRun() Then
            MessageBoxExBase.ShowInformation("管理情報収集処理が終了しました。")
        Else
            MessageBoxExBase.ShowError(_errorMsg)
        End If
    End Sub

    Private Sub btnSetting_Click(sender As Object, e As EventArgs) Handles btnSetting.Click
        ' Shift+クリックはパスワード確認後に管理者設定（DB・AWS欄を含む）を開く
        Dim callFlag As String = "0"
        If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
            Using frm As Bond901 = New Bond901()
                frm.SharedInfo = Me.SharedInfo
                frm.ShowDialog()
                If Not frm.IsCheckOk Then
                    'OKボタンが押されていない場合は処理終了
                    Exit Sub
                End If
            End Using
            callFlag = "1"
        End If

        Using frm As Bon720S = New Bon720S()
            frm.SharedInfo = Me.SharedInfo
            frm.CallFlag = callFlag
            frm.StartPosition = FormStartPosition.CenterParent
            frm.ShowDialog(Me)
            If frm.RunFlag = "1" Then
                _errorFlag = "0"
                Me.btnRun.Enabled = True
            End If
        End Using
    End Sub

#End Region

#Region "収集処理"

    ''' <summary>
    ''' DB接続 → S3から定義ファイル（GETINFO_AUTO_FILE_LIST.xml）と対象の実行ファイルを取得 →
    ''' 各ステップを作業フォルダへ出力 → 圧縮して UpLoadKey へアップロード → 実行記録（GETINFO_AUTO.xml）更新
    ''' </summary>
    Private Function GetInfoRun() As Boolean
        LogWriterUtility.LogInfo("管理情報収集処理を開始します。")
        Dim getScf As WkEntityScInfoConfigFile = SharedInfo.SetWkEntityScInfoConfigFile
        Dim getAwsf As WkEntityAwsS3ConfigFile = SharedInfo.SetWkEntityAwsS3ConfigFile
        Dim getPrxf As WkEntityProxySettingFile = SharedInfo.SetWkEntityProxyFile
        Try
            SharedInfo.DbUserName = getScf.DbUser
            SharedInfo.DbPassWord = getScf.DbPass
            SharedInfo.DbName = getScf.DbName
            SharedInfo.DbAddress = getScf.DbHost
            SharedInfo.DbPort = getScf.DbPort
            If SharedInfo.MyDatabase Is Nothing Then
                Dim tmpConnect As New DataAccess.MyDataBaseManager
                tmpConnect.ConnectionString = "Server=" & SharedInfo.DbAddress & ";Port=" & SharedInfo.DbPort & ";Database=" & SharedInfo.DbName &
                                              ";User Id=" & SharedInfo.DbUserName & ";Password=" & SharedInfo.DbPassWord & ";"
                Try
                    tmpConnect.MyOpen(SharedInfo)
                Catch ex As Exception
                    _errorMsg = "指定されたDBに接続できませんでした。設定内容を確認してください。"
                    Return False
                End Try
                SharedInfo.MyDatabase = tmpConnect
            End If

            Dim awsCon As Sc_Aws.MyApplication.AwsConnection = Nothing
            Dim awsUtil As New AwsConnectUtility()
            If Not awsUtil.AwsS3Connect(awsCon, getPrxf.ProxyAuthType.ToString, getPrxf.ProxyUser, getPrxf.ProxyPassword,
                                        getAwsf.AccessKey, getAwsf.SecretKey, getAwsf.BucketName, getAwsf.DownLoadKey) Then
                _errorMsg = awsUtil._errorMsg
                Return False
            End If

            Dim baseFolder As String = Path.Combine(getScf.DPath, HanyoCode.GETINFO_AUTO)
            Dim listFile As String = HanyoCode.GETINFO_AUTO_FILE_LIST & ".xml"
            If Not awsUtil.AwsDownLoad(awsCon, baseFolder, listFile) Then
                _errorMsg = awsUtil._errorMsg
                Return False
            End If
            Dim definition As WkEntityGetInfoDefinition = ReadXml(Of WkEntityGetInfoDefinition)(Path.Combine(baseFolder, listFile))
            Dim recordPath As String = Path.Combine(baseFolder, HanyoCode.GETINFO_AUTO & ".xml")
            Dim record As New WkEntityGetInfoDefinition With {.ファイル名称 = HanyoCode.GETINFO_AUTO, .InfoDefinition = New List(Of WkEntityGetInfoDefinitionDetai)}
            If File.Exists(recordPath) Then record = ReadXml(Of WkEntityGetInfoDefinition)(recordPath)

            Dim targets As List(Of WkEntityGetInfoDefinitionDetai) = definition.InfoDefinition.Where(Function(d) IsDue(d, record)).ToList()
            If targets.Count = 0 Then
                LogWriterUtility.LogInfo("収集対象の定義はありませんでした。")
                Return True
            End If
            If Not awsUtil.AwsDownLoadList(awsCon, baseFolder, targets.Select(Function(d) d.ImplementationFileName).ToList()) Then
                _errorMsg = awsUtil._errorMsg
                Return False
            End If

            Dim getInfo As New GetInfoUtility(SharedInfo)
            getInfo.CreateWorkFolder(baseFolder)
            For Each target As WkEntityGetInfoDefinitionDetai In targets
                Dim impl As WkEntityGetInfoImplementation = ReadXml(Of WkEntityGetInfoImplementation)(Path.Combine(baseFolder, target.ImplementationFileName))
                For Each stp As WkEntityGetInfoImplementationDetai In impl.ImplementationDetail
                    RunStep(getInfo, stp)
                Next
            Next

            awsCon.ProKey = getAwsf.UpLoadKey
            If Not awsUtil.AwsUpLoad(awsCon, getInfo.wkFolderArc()) Then
                _errorMsg = awsUtil._errorMsg
                Return False
            End If
            getInfo.DeleteWorkFolder()

            For Each target As WkEntityGetInfoDefinitionDetai In targets
                Dim key As String = RecordKey(target)
                record.InfoDefinition.RemoveAll(Function(r) r.ImplementationFileName = key)
                record.InfoDefinition.Add(New WkEntityGetInfoDefinitionDetai With {.ImplementationFileName = key, .NewUpdateTime = Now.ToString("yyyy/MM/dd HH:mm:ss")})
            Next
            Using fs As New FileStream(recordPath, FileMode.Create)
                Call New XmlSerializer(GetType(WkEntityGetInfoDefinition)).Serialize(fs, record)
            End Using

        Catch ex As Exception
            LogWriterUtility.LogError(LogMessageUtility.GetBaseExceptionInfo(ex))
            _errorMsg = "管理情報収集処理でエラーが発生しました。" & vbCrLf & ex.Message
            Return False
        End Try
        LogWriterUtility.LogInfo("管理情報収集処理が終了しました。")
        Return True
    End Function

    ''' <summary>
    ''' 全件モードはすべて。通常は前回の実行記録から：当日初回は本日未実行、指定日数は前回から日数経過、臨時は毎回。
    ''' </summary>
    Private Function IsDue(ByVal target As WkEntityGetInfoDefinitionDetai, ByVal record As WkEntityGetInfoDefinition) As Boolean
        If _sysMode = sysMode.sysMode_All Then Return True
        Dim last As WkEntityGetInfoDefinitionDetai = record.InfoDefinition.FirstOrDefault(Function(r) r.ImplementationFileName = RecordKey(target))
        If last Is Nothing OrElse target.IntervalKbn = IntervalKbn.Rinji Then Return True
        Select Case target.IntervalKbn
            Case IntervalKbn.ToujitsuSyokai
                Return CDate(last.NewUpdateTime).Date < Today
            Case IntervalKbn.ShiteiNisu
                Return CDate(last.NewUpdateTime).Date.AddDays(CInt(target.IntervalNumberOfDays)) <= Today
        End Select
        Return False
    End Function

    ''' <summary>
    ''' 実行記録のキー：共通はファイル名、端末毎はファイル名＋端末名
    ''' </summary>
    Private Function RecordKey(ByVal target As WkEntityGetInfoDefinitionDetai) As String
        If target.TargetToBeAcquired = Consts.Db.TargetToBeAcquired.Machine Then Return target.ImplementationFileName & "@" & Environment.MachineName
        Return target.ImplementationFileName
    End Function

    Private Sub RunStep(ByVal getInfo As GetInfoUtility, ByVal stp As WkEntityGetInfoImplementationDetai)
        Select Case stp.OperationMode
            Case OperationMode.STR_KBN_DIR
                getInfo.getInfoDir(stp.TargetSystem, "", stp.OutputFile)
            Case OperationMode.STR_KBN_COPY
                getInfo.getInfoCopy(stp.TargetSystem, OperationMode.STR_KBN_COPY, stp.OutputFile)
            Case OperationMode.STR_KBN_SHELL
                Dim cmd() As String = stp.TargetSystem.Split(New Char() {" "c}, 2)
                getInfo.getInfoShell(cmd(0), If(cmd.Length > 1, cmd(1), ""), stp.OutputFile)
            Case OperationMode.STR_KBN_SQL
                getInfo.getInfoSQL(stp.TargetSystem, stp.OutputFile)
            Case OperationMode.STR_KBN_DATACOPY
                getInfo.getInfoDatacopy(stp.TargetSystem, stp.TargetSystem & ".csv", stp.OutputFile)
            Case OperationMode.STR_KBN_VER
                getInfo.getVersion(stp.TargetSystem, stp.OutputFile)
        End Select
    End Sub

    Private Function ReadXml(Of T)(ByVal filePath As String) As T
        Using fs As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.Read)
            Return CType(New XmlSerializer(GetType(T)).Deserialize(fs), T)
        End Using
    End Function

#End Region

End Class

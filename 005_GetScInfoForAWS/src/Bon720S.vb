' Edits and saves the application's settings: folder paths, database login, proxy authentication
' and S3 access values. On load, ControlInit fills the proxy combo, copies the three configuration
' entities held in SharedInfo into the controls, and picks a compact or full layout from
' _callFlag. The save button validates the folders, opens a database connection and tests S3.
' After confirmation it writes the inputs back into those entities and persists them with
' WriteSettingConfigAll. Validation changes SharedInfo's DB fields even if nothing is saved, so
' FormClosed restores them unless RunFlag is "1". Option Compare Text makes string comparisons in
' this file case-insensitive.
Option Compare Text

Imports System.Text
Imports System.IO

Imports GetScInfoForAWS.Forms
Imports GetScInfoForAWS.Manager
Imports GetScInfoForAWS.Entity
Imports GetScInfoForAWS.Utility
Imports Sc_Aws.MyApplication
Imports LorvaNex
Imports DravaLia.EnumType

Public Class Bon720S
    Inherits FormEx

    ''' <summary>
    ''' "0" selects the compact layout and any other value the full one. ControlInit reads it only
    ''' during Load, so it must be set through CallFlag before the form is shown.
    ''' </summary>
    Private _callFlag As String = "0"
    ''' <summary>
    ''' Stays "0" until btnSUp_Click has written every settings file. It is read by FormClosed and
    ''' by callers through RunFlag.
    ''' </summary>
    Private _runFlag As String = "0"
    ''' <summary>
    ''' Passed to AwsS3Connect on each validation run in BodyErrorCheck.
    ''' </summary>
    Private _awsCon As AwsConnection
#Region "プロパティ"
    Public WriteOnly Property CallFlag() As String
        Set(value As String)
            _callFlag = value
        End Set
    End Property

    ''' <summary>
    ''' After the form closes, "1" tells the caller the settings were written, and "0" that they
    ''' were not.
    ''' </summary>
    Public ReadOnly Property RunFlag() As String
        Get
            Return _runFlag
        End Get
    End Property
#End Region

#Region "画面初期表示処理"
    ''' <summary>
    ''' The combo is filled first so that the SelectedValue assignment below can find a matching
    ''' item. Assigning the DataSource and SelectedValue can raise SelectedValueChanged, which sets
    ''' the proxy fields' required flags.
    ''' </summary>
    Private Sub ControlInit()

        ' Without a database connection, the proxy list is built locally with codes 0 to 3. Its
        ' Naiyo1Char holds the code as text, to match the combo's ValueMember.
        If SharedInfo.MyDatabase Is Nothing Then
            Dim tmp As New List(Of Entity.DatabaseEntity.MHanyoMDbEntity)

            For linect = 0 To 3
                Dim ent As New Entity.DatabaseEntity.MHanyoMDbEntity
                With ent
                    .HanyoCode = "ASP_PROXY_AUTH_LIST"
                    .HanyoKey = linect
                    .Naiyo1Char = linect.ToString
                    Select Case linect
                        Case 0
                            .Naiyo2Char = "プロキシを使わない"
                        Case 1
                            .Naiyo2Char = "インターネットオプション設定を利用(既定)"
                        Case 2
                            .Naiyo2Char = "Windows認証情報を利用"
                        Case 3
                            .Naiyo2Char = "アプリケーションで保有する認証情報を利用"
                    End Select
                End With
                tmp.Add(ent)
            Next
            Me.cmbProxyAuthType.DataSource = tmp

        Else
            Dim Manager As New GetScInfoForAWS.Manager.DatabaseEntityManager.MHanyoMDbManager(Of GetScInfoForAWS.Entity.DatabaseEntity.MHanyoMDbEntity)(SharedInfo)
            Dim listEnt = Manager.ReadEntityKey("ASP_PROXY_AUTH_LIST", False)
            Me.cmbProxyAuthType.DataSource = listEnt
        End If

        Dim getScf As Entity.WorkEntity.WkEntityScInfoConfigFile = SharedInfo.SetWkEntityScInfoConfigFile
        Dim getAwsf As Entity.WorkEntity.WkEntityAwsS3ConfigFile = SharedInfo.SetWkEntityAwsS3ConfigFile
        Dim getPrxf As Entity.WorkEntity.WkEntityProxySettingFile = SharedInfo.SetWkEntityProxyFile

        Me.txtAPath.Text = getScf.APath
        Me.txtDPath.Text = getScf.DPath

        Me.txtDbUser.Text = getScf.DbUser
        Me.txtDbPassword.Text = getScf.DbPass
        Me.txtDbName.Text = getScf.DbName
        Me.txtDbHost.Text = getScf.DbHost
        Me.txtDbPort.Text = getScf.DbPort

        ' The text must equal one of the item values, which are "0" to "3" when built locally.
        Me.cmbProxyAuthType.SelectedValue = getPrxf.ProxyAuthType.ToString
        Me.txtProxyUser.Text = getPrxf.ProxyUser
        Me.txtProxyPassword.Text = getPrxf.ProxyPassword

        Me.txtAccessKey.Text = getAwsf.AccessKey
        Me.txtSecretKey.Text = getAwsf.SecretKey
        Me.txtBucketName.Text = getAwsf.BucketName
        Me.txtDownLoadKey.Text = getAwsf.DownLoadKey
        Me.txtUpLoadKey.Text = getAwsf.UpLoadKey

        ' Compact layout: a 656x302 client area with both buttons moved up to y=230. The path
        ' fields and browse buttons are locked and the AWS panel is hidden, so only DB and proxy
        ' values can be edited.
        If Me._callFlag = "0" Then
            Me.ClientSize = New Size(656, 302)
            Me.btnSEnd.Location = New Point(486, 230)
            Me.btnSUp.Location = New Point(331, 230)
            Me.txtAPath.ReadOnly = True
            Me.btnAPath.Enabled = False
            Me.txtDPath.ReadOnly = True
            Me.btnDPath.Enabled = False
            Me.pnlAws.Visible = False
            Me.txtAPath.Text = SharedInfo.SetWkEntityScInfoConfigFile.APath
            Me.txtDPath.Text = SharedInfo.SetWkEntityScInfoConfigFile.DPath
        Else
            ' Full layout: a 656x553 client area with the buttons at y=495, editable paths and the
            ' AWS panel shown.
            Me.ClientSize = New Size(656, 553)
            Me.btnSEnd.Location = New Point(486, 495)
            Me.btnSUp.Location = New Point(331, 495)
            Me.txtAPath.ReadOnly = False
            Me.btnAPath.Enabled = True
            Me.txtDPath.ReadOnly = False
            Me.btnDPath.Enabled = True
            Me.pnlAws.Visible = True
        End If


    End Sub

    Private Sub ControlBaind()
    End Sub

    ''' <summary>
    ''' Controls are cleared before ControlInit so that the loaded values are not wiped afterwards.
    ''' </summary>
    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MyControlClear(Me)
        Call Me.ControlBaind()
        Call Me.ControlInit()
    End Sub

    Private Sub GetInfoAuto_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Only a completed save sets _runFlag to "1". The validation step wrote the typed values
        ' into SharedInfo, so on close without a save the DB fields are reset from the saved
        ' configuration. An exception here is swallowed and the form still closes.
        If _runFlag <> "1" Then
            Try
                '値書き直し
                Dim getScf As Entity.WorkEntity.WkEntityScInfoConfigFile = SharedInfo.SetWkEntityScInfoConfigFile
                SharedInfo.DbUserName = getScf.DbUser
                SharedInfo.DbPassWord = getScf.DbPass
                SharedInfo.DbName = getScf.DbName
                SharedInfo.DbAddress = getScf.DbHost
                SharedInfo.DbPort = getScf.DbPort

            Catch ex As Exception

            End Try
        End If
    End Sub

#End Region

#Region "バウンダリ処理"

    Private Sub Boundary_MyControlCleared(sender As Object, e As DravaLia.Forms.MyControlClearedEventArgs) Handles MyBase.MyControlCleared

        If e.TargetContainer.Equals(Me) Then
        ElseIf e.TargetContainer.Equals(Me.pnlBody) Then
        End If

    End Sub

    ''' <summary>
    ''' Only value "3" (application-held credentials) makes proxy user and password required, so
    ''' MyErrorCheck rejects them when empty. Any other value drops the requirement. Nothing changes
    ''' while the combo is disabled or has no value.
    ''' </summary>
    Private Sub cmbProxyAuthType_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbProxyAuthType.SelectedValueChanged
        If Me.cmbProxyAuthType.Enabled Then
            If Not Me.cmbProxyAuthType.SelectedValue Is Nothing Then
                If Me.cmbProxyAuthType.SelectedValue.ToString = 3.ToString Then
                    Me.lblProxyUser.IsMustTitleLabel = True
                    Me.txtProxyUser.IsMustInput = True
                    Me.lblProxyPassword.IsMustTitleLabel = True
                    Me.txtProxyPassword.IsMustInput = True
                Else
                    Me.lblProxyUser.IsMustTitleLabel = False
                    Me.txtProxyUser.IsMustInput = False
                    Me.lblProxyPassword.IsMustTitleLabel = False
                    Me.txtProxyPassword.IsMustInput = False

                End If
            End If
        End If
    End Sub
#End Region

#Region "ファンクションボタン"

    ''' <summary>
    ''' The order matters: validate (this also connects to the DB and S3), confirm, copy the
    ''' controls into the three entities, and store them back in SharedInfo. Only then are the files
    ''' written, the run flag set and the form closed.
    ''' </summary>
    Private Sub btnSUp_Click(sender As Object, e As EventArgs) Handles btnSUp.Click
        LogWriterUtility.LogInfo("設定の更新処理を開始します")
        If Not BodyErrorCheck() Then
            Me.MyErrorShow()
            Exit Sub
        End If
        ' Answering No leaves the form open with no file written. SharedInfo still holds the DB
        ' values set during validation until a save or FormClosed replaces them.
        If DravaLia.Forms.MessageBoxExBase.ShowQues(MsgEnumQuestion.setUp, True) = DialogResult.No Then
            Exit Sub
        End If

        Dim getScf As Entity.WorkEntity.WkEntityScInfoConfigFile = SharedInfo.SetWkEntityScInfoConfigFile
        Dim getAwsf As Entity.WorkEntity.WkEntityAwsS3ConfigFile = SharedInfo.SetWkEntityAwsS3ConfigFile
        Dim getPrxf As Entity.WorkEntity.WkEntityProxySettingFile = SharedInfo.SetWkEntityProxyFile

        getScf.APath = Me.txtAPath.Text
        getScf.DPath = Me.txtDPath.Text

        getScf.DbUser = Me.txtDbUser.Text
        getScf.DbPass = Me.txtDbPassword.Text
        getScf.DbName = Me.txtDbName.Text
        getScf.DbHost = Me.txtDbHost.Text

        getScf.DbPort = Me.txtDbPort.Text
        ' BodyErrorCheck has already called SelectedValue.ToString, so a missing selection fails
        ' there before this point.
        getPrxf.SetProxyAuthType(Me.cmbProxyAuthType.SelectedValue.ToString)
        getPrxf.ProxyUser = Me.txtProxyUser.Text
        getPrxf.ProxyPassword = Me.txtProxyPassword.Text
        getAwsf.AccessKey = Me.txtAccessKey.Text
        getAwsf.SecretKey = Me.txtSecretKey.Text

        getAwsf.BucketName = Me.txtBucketName.Text
        getAwsf.DownLoadKey = Me.txtDownLoadKey.Text
        getAwsf.UpLoadKey = Me.txtUpLoadKey.Text

        SharedInfo.DbUserName = getScf.DbUser
        SharedInfo.DbPassWord = getScf.DbPass
        SharedInfo.DbName = getScf.DbName
        SharedInfo.DbAddress = getScf.DbHost
        SharedInfo.DbPort = getScf.DbPort


        ' Same format as in ConnectDatabase. For example, host db1, port 5432, database sc, user u
        ' and password p give "Server=db1;Port=5432;Database=sc;User Id=u;Password=p;".
        Dim connectionbuf As String = ""
        connectionbuf = "Server=" + SharedInfo.DbAddress + ";"
        connectionbuf &= "Port=" + SharedInfo.DbPort + ";"
        connectionbuf &= "Database=" + SharedInfo.DbName + ";"
        connectionbuf &= "User Id=" + SharedInfo.DbUserName + ";"
        connectionbuf &= "Password=" + SharedInfo.DbPassWord + ";"
        getScf.SetConnectString = connectionbuf

        SharedInfo.SetWkEntityScInfoConfigFile = getScf
        SharedInfo.SetWkEntityAwsS3ConfigFile = getAwsf
        SharedInfo.SetWkEntityProxyFile = getPrxf

        Dim Util As New WriteSettingScUtility()

        ' Writes from SharedInfo, so the entity assignments above must come first.
        Util.WriteSettingConfigAll(SharedInfo)

        ' Set only after the write returns. If the write throws, the flag stays "0" and the form
        ' stays open.
        _runFlag = "1"
        LogWriterUtility.LogInfo("設定の更新処理が終了しました。")
        Me.Close()

    End Sub

    ''' <summary>
    ''' The dialog's result is not examined; the path box is re-checked so its error state matches
    ''' its current text.
    ''' </summary>
    Private Sub btnAPath_Click(sender As Object, e As EventArgs) Handles btnAPath.Click
        Me.fbdAPath.ShowDialog(False, Me)
        Me.txtAPath.ErrorCheck()
    End Sub

    Private Sub btnDPath_Click(sender As Object, e As EventArgs) Handles btnDPath.Click
        Me.fbdDPath.ShowDialog(False, Me)
        Me.txtDPath.ErrorCheck()
    End Sub

#End Region

#Region "ユーティリティー"

    ''' <summary>
    ''' Stops at the first failure, attaching one message to the offending control. The checks run
    ''' in this order: generic control checks, APath exists, DPath exists, DB connects, S3 connects,
    ''' so the network checks run only after the local ones pass. An empty path fails because
    ''' Directory.Exists("") is False.
    ''' </summary>
    Private Function BodyErrorCheck() As Boolean
        Me.MyErrorClear()
        Dim flag As Boolean = Me.MyErrorCheck(Me)

        If Not flag Then
            Return False
        End If
        If Not Directory.Exists(Me.txtAPath.Text) Then
            Me.MyErrorAdd("指定されたフォルダが見つかりません。", Me.txtAPath)
            Return False
        End If
        If Not Directory.Exists(Me.txtDPath.Text) Then
            Me.MyErrorAdd("指定されたフォルダが見つかりません。", Me.txtDPath)
            Return False
        End If
        If Not ConnectDatabase() Then
            Me.MyErrorAdd("指定されたDBに接続できませんでした。設定内容を確認してください。", Me.txtDbUser)
            Return False
        End If

        Dim AwsCnUtil As New AwsConnectUtility()
        ' Tests the values as typed, before anything is saved, using the proxy mode and
        ' credentials from the form.
        If Not AwsCnUtil.AwsS3Connect(_awsCon,
                                      Me.cmbProxyAuthType.SelectedValue.ToString,
                                      Me.txtProxyUser.Text,
                                      Me.txtProxyPassword.Text,
                                      Me.txtAccessKey.Text,
                                      Me.txtSecretKey.Text,
                                      Me.txtBucketName.Text,
                                      Me.txtDownLoadKey.Text) Then
            ' The utility's own error text is followed by a prompt to check the settings and
            ' attached to the access key box.
            Me.MyErrorAdd(AwsCnUtil._errorMsg + vbCrLf + "設定内容を確認してください。", Me.txtAccessKey)
            Return False
        End If
        Return True
    End Function

    Private Function XmlMojiEscape(preText As String) As String
        ' Replaces &, <, >, " and ' with XML entities, e.g. "a<b" becomes "a&lt;b".
        Return Security.SecurityElement.Escape(preText)
    End Function

    Private Sub WriteSettingSmartCat()
    End Sub

    ''' <summary>
    ''' Copies the typed DB values into SharedInfo before opening, so they remain there even when
    ''' the connection fails. On success, the new manager replaces SharedInfo.MyDatabase. Any
    ''' exception makes it return False.
    ''' </summary>
    Private Function ConnectDatabase() As Boolean
        LogWriterUtility.LogInfo("PosgreSQLに繋ぎます")

        Try
            Dim tmpConnect As New DataAccess.MyDataBaseManager
            Try
                SharedInfo.DbUserName = Me.txtDbUser.Text
                SharedInfo.DbPassWord = Me.txtDbPassword.Text
                SharedInfo.DbName = Me.txtDbName.Text
                SharedInfo.DbAddress = Me.txtDbHost.Text
                SharedInfo.DbPort = Me.txtDbPort.Text

                Dim connectionbuf As String = ""
                connectionbuf = "Server=" + SharedInfo.DbAddress + ";"
                connectionbuf &= "Port=" + SharedInfo.DbPort + ";"
                connectionbuf &= "Database=" + SharedInfo.DbName + ";"
                connectionbuf &= "User Id=" + SharedInfo.DbUserName + ";"
                connectionbuf &= "Password=" + SharedInfo.DbPassWord + ";"
                tmpConnect.ConnectionString = connectionbuf
                tmpConnect.MyOpen(SharedInfo)
            Catch ex As Exception
                ' Rethrows to the outer Catch, which logs the failure and turns it into False, so
                ' the success steps below are skipped.
                Throw
            End Try
            LogWriterUtility.LogInfo("接続成功しました")
            ' Set only after MyOpen has succeeded, together with the MyDatabase replacement.
            SharedInfo.DbType = "1"
            SharedInfo.MyDatabase = tmpConnect

            ' 詳細ログ（パスワードを非表示にする）
            Dim detailLog As New StringBuilder()
            detailLog.Append("接続DB: ").AppendLine("PostgreSQL")
            detailLog.Append("接続先アドレス: ").AppendLine(SharedInfo.DbAddress)
            detailLog.Append("接続先ポート: ").AppendLine(SharedInfo.DbPort)
            detailLog.Append("データベース名: ").AppendLine(SharedInfo.DbName)
            detailLog.Append("DBユーザ: ").AppendLine(SharedInfo.DbUserName)
            detailLog.Append("DBパスワード: ").AppendLine("*** 非表示 ***")
            LogWriterUtility.LogInfo(detailLog.ToString)
            Return True

        Catch ex As Exception
            ' Only a fixed failure message is logged; the exception's details are dropped.
            LogWriterUtility.LogInfo("接続失敗しました")
        End Try

        Return False
    End Function


#End Region

End Class

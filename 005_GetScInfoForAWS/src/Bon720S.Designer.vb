<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Bon720S
    Inherits GetScInfoForAWS.Forms.FormEx

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim LinkControlSetteing9 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
        Dim LinkControlSetteing3 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
        Dim LinkControlSetteing4 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
        Dim LinkControlSetteing5 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
        Dim LinkControlSetteing6 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(Bon720S))
        Dim InputAreaPanelsSetting1 As DravaLia.Forms.InputAreaPanelsSetting = New DravaLia.Forms.InputAreaPanelsSetting()
        Me.lblDbPort = New GetScInfoForAWS.Forms.LabelEx()
        Me.lblDbHost = New GetScInfoForAWS.Forms.LabelEx()
        Me.lblDbName = New GetScInfoForAWS.Forms.LabelEx()
        Me.lblDbPassword = New GetScInfoForAWS.Forms.LabelEx()
        Me.lblDbUser = New GetScInfoForAWS.Forms.LabelEx()
        Me.pnlBody = New GetScInfoForAWS.Forms.PanelEx()
        Me.btnDPath = New GetScInfoForAWS.Forms.ButtonEx()
        Me.btnAPath = New GetScInfoForAWS.Forms.ButtonEx()
        Me.cmbProxyAuthType = New GetScInfoForAWS.Forms.ComboBoxEx()
        Me.txtProxyPassword = New GetScInfoForAWS.Forms.TextBoxEx()
        Me.pnlAws = New GetScInfoForAWS.Forms.PanelEx()
        Me.txtBucketName = New GetScInfoForAWS.Forms.TextBoxEx()
        Me.lblBucketName = New GetScInfoForAWS.Forms.LabelEx()
        Me.lblAws = New GetScInfoForAWS.Forms.LabelEx()
        Me.txtSecretKey = New GetScInfoForAWS.Forms.TextBoxEx()
        Me.lblSecretKey = New GetScInfoForAWS.Forms.LabelEx()
        Me.txtAccessKey = New GetScInfoForAWS.Forms.TextBoxEx()
        Me.lblAccessKey = New GetScInfoForAWS.Forms.LabelEx()
        Me.txtDbPort = New GetScInfoForAWS.Forms.TextBoxEx()
        Me.txtDbHost = New GetScInfoForAWS.Forms.TextBoxEx()
        Me.txtDbName = New GetScInfoForAWS.Forms.TextBoxEx()
        Me.txtDbPassword = New GetScInfoForAWS.Forms.TextBoxEx()
        Me.txtDbUser = New GetScInfoForAWS.Forms.TextBoxEx()
        Me.lblDb = New GetScInfoForAWS.Forms.LabelEx()
        Me.txtUpLoadKey = New GetScInfoForAWS.Forms.TextBoxEx()
        Me.lblUpLoadKey = New GetScInfoForAWS.Forms.LabelEx()
        Me.txtDownLoadKey = New GetScInfoForAWS.Forms.TextBoxEx()
        Me.lblDownLoadKey = New GetScInfoForAWS.Forms.LabelEx()
        Me.lblProxyPassword = New GetScInfoForAWS.Forms.LabelEx()
        Me.txtDPath = New GetScInfoForAWS.Forms.TextBoxEx()
        Me.txtProxyUser = New GetScInfoForAWS.Forms.TextBoxEx()
        Me.lblDPath = New GetScInfoForAWS.Forms.LabelEx()
        Me.lblProxyUser = New GetScInfoForAWS.Forms.LabelEx()
        Me.txtAPath = New GetScInfoForAWS.Forms.TextBoxEx()
        Me.lblScat = New GetScInfoForAWS.Forms.LabelEx()
        Me.lblProxyAuthType = New GetScInfoForAWS.Forms.LabelEx()
        Me.lblAPath = New GetScInfoForAWS.Forms.LabelEx()
        Me.lblProxy = New GetScInfoForAWS.Forms.LabelEx()
        Me.btnSEnd = New GetScInfoForAWS.Forms.ButtonEx()
        Me.fbdAPath = New GetScInfoForAWS.Forms.FolderBrowserDialogEx()
        Me.btnSUp = New GetScInfoForAWS.Forms.ButtonEx()
        Me.fbdDPath = New GetScInfoForAWS.Forms.FolderBrowserDialogEx()
        Me.pnlBody.SuspendLayout()
        Me.pnlAws.SuspendLayout()
        CType(Me.MyErrProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDbPort
        '
        Me.lblDbPort.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblDbPort.IsMustTitleLabel = True
        Me.lblDbPort.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.SolidFill
        Me.lblDbPort.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Naiyo2
        Me.lblDbPort.Location = New System.Drawing.Point(323, 232)
        Me.lblDbPort.Name = "lblDbPort"
        Me.lblDbPort.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblDbPort.PatternBackColorA = System.Drawing.Color.LightCyan
        Me.lblDbPort.PatternBackColorB = System.Drawing.Color.LightCyan
        Me.lblDbPort.PatternBackColorC = System.Drawing.Color.LightCyan
        Me.lblDbPort.PatternBackColorD = System.Drawing.Color.LightCyan
        Me.lblDbPort.PatternBorderColorA = System.Drawing.Color.DarkCyan
        Me.lblDbPort.PatternBorderColorB = System.Drawing.Color.DarkCyan
        Me.lblDbPort.PatternBorderColorC = System.Drawing.Color.DarkCyan
        Me.lblDbPort.PatternBorderColorD = System.Drawing.Color.DarkCyan
        Me.lblDbPort.PatternBorderSizeA = 2.0!
        Me.lblDbPort.PatternBorderSizeB = 2.0!
        Me.lblDbPort.Size = New System.Drawing.Size(124, 23)
        Me.lblDbPort.TabIndex = 20
        Me.lblDbPort.Text = "DBポート"
        Me.lblDbPort.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDbHost
        '
        Me.lblDbHost.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblDbHost.IsMustTitleLabel = True
        Me.lblDbHost.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.SolidFill
        Me.lblDbHost.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Naiyo2
        Me.lblDbHost.Location = New System.Drawing.Point(323, 203)
        Me.lblDbHost.Name = "lblDbHost"
        Me.lblDbHost.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblDbHost.PatternBackColorA = System.Drawing.Color.LightCyan
        Me.lblDbHost.PatternBackColorB = System.Drawing.Color.LightCyan
        Me.lblDbHost.PatternBackColorC = System.Drawing.Color.LightCyan
        Me.lblDbHost.PatternBackColorD = System.Drawing.Color.LightCyan
        Me.lblDbHost.PatternBorderColorA = System.Drawing.Color.DarkCyan
        Me.lblDbHost.PatternBorderColorB = System.Drawing.Color.DarkCyan
        Me.lblDbHost.PatternBorderColorC = System.Drawing.Color.DarkCyan
        Me.lblDbHost.PatternBorderColorD = System.Drawing.Color.DarkCyan
        Me.lblDbHost.PatternBorderSizeA = 2.0!
        Me.lblDbHost.PatternBorderSizeB = 2.0!
        Me.lblDbHost.Size = New System.Drawing.Size(124, 23)
        Me.lblDbHost.TabIndex = 18
        Me.lblDbHost.Text = "DBホスト"
        Me.lblDbHost.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDbName
        '
        Me.lblDbName.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblDbName.IsMustTitleLabel = True
        Me.lblDbName.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.SolidFill
        Me.lblDbName.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Naiyo2
        Me.lblDbName.Location = New System.Drawing.Point(323, 174)
        Me.lblDbName.Name = "lblDbName"
        Me.lblDbName.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblDbName.PatternBackColorA = System.Drawing.Color.LightCyan
        Me.lblDbName.PatternBackColorB = System.Drawing.Color.LightCyan
        Me.lblDbName.PatternBackColorC = System.Drawing.Color.LightCyan
        Me.lblDbName.PatternBackColorD = System.Drawing.Color.LightCyan
        Me.lblDbName.PatternBorderColorA = System.Drawing.Color.DarkCyan
        Me.lblDbName.PatternBorderColorB = System.Drawing.Color.DarkCyan
        Me.lblDbName.PatternBorderColorC = System.Drawing.Color.DarkCyan
        Me.lblDbName.PatternBorderColorD = System.Drawing.Color.DarkCyan
        Me.lblDbName.PatternBorderSizeA = 2.0!
        Me.lblDbName.PatternBorderSizeB = 2.0!
        Me.lblDbName.Size = New System.Drawing.Size(124, 23)
        Me.lblDbName.TabIndex = 16
        Me.lblDbName.Text = "DB名"
        Me.lblDbName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDbPassword
        '
        Me.lblDbPassword.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblDbPassword.IsMustTitleLabel = True
        Me.lblDbPassword.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.SolidFill
        Me.lblDbPassword.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Naiyo2
        Me.lblDbPassword.Location = New System.Drawing.Point(15, 203)
        Me.lblDbPassword.Name = "lblDbPassword"
        Me.lblDbPassword.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblDbPassword.PatternBackColorA = System.Drawing.Color.LightCyan
        Me.lblDbPassword.PatternBackColorB = System.Drawing.Color.LightCyan
        Me.lblDbPassword.PatternBackColorC = System.Drawing.Color.LightCyan
        Me.lblDbPassword.PatternBackColorD = System.Drawing.Color.LightCyan
        Me.lblDbPassword.PatternBorderColorA = System.Drawing.Color.DarkCyan
        Me.lblDbPassword.PatternBorderColorB = System.Drawing.Color.DarkCyan
        Me.lblDbPassword.PatternBorderColorC = System.Drawing.Color.DarkCyan
        Me.lblDbPassword.PatternBorderColorD = System.Drawing.Color.DarkCyan
        Me.lblDbPassword.PatternBorderSizeA = 2.0!
        Me.lblDbPassword.PatternBorderSizeB = 2.0!
        Me.lblDbPassword.Size = New System.Drawing.Size(127, 23)
        Me.lblDbPassword.TabIndex = 14
        Me.lblDbPassword.Text = "DBパスワード"
        Me.lblDbPassword.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDbUser
        '
        Me.lblDbUser.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblDbUser.IsMustTitleLabel = True
        Me.lblDbUser.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.SolidFill
        Me.lblDbUser.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Naiyo2
        Me.lblDbUser.Location = New System.Drawing.Point(15, 174)
        Me.lblDbUser.Name = "lblDbUser"
        Me.lblDbUser.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblDbUser.PatternBackColorA = System.Drawing.Color.LightCyan
        Me.lblDbUser.PatternBackColorB = System.Drawing.Color.LightCyan
        Me.lblDbUser.PatternBackColorC = System.Drawing.Color.LightCyan
        Me.lblDbUser.PatternBackColorD = System.Drawing.Color.LightCyan
        Me.lblDbUser.PatternBorderColorA = System.Drawing.Color.DarkCyan
        Me.lblDbUser.PatternBorderColorB = System.Drawing.Color.DarkCyan
        Me.lblDbUser.PatternBorderColorC = System.Drawing.Color.DarkCyan
        Me.lblDbUser.PatternBorderColorD = System.Drawing.Color.DarkCyan
        Me.lblDbUser.PatternBorderSizeA = 2.0!
        Me.lblDbUser.PatternBorderSizeB = 2.0!
        Me.lblDbUser.Size = New System.Drawing.Size(127, 23)
        Me.lblDbUser.TabIndex = 12
        Me.lblDbUser.Text = "DBユーザ"
        Me.lblDbUser.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlBody
        '
        Me.pnlBody.AutoSize = True
        Me.pnlBody.Controls.Add(Me.btnDPath)
        Me.pnlBody.Controls.Add(Me.btnAPath)
        Me.pnlBody.Controls.Add(Me.cmbProxyAuthType)
        Me.pnlBody.Controls.Add(Me.txtProxyPassword)
        Me.pnlBody.Controls.Add(Me.pnlAws)
        Me.pnlBody.Controls.Add(Me.lblProxyPassword)
        Me.pnlBody.Controls.Add(Me.txtDPath)
        Me.pnlBody.Controls.Add(Me.txtProxyUser)
        Me.pnlBody.Controls.Add(Me.lblDPath)
        Me.pnlBody.Controls.Add(Me.lblProxyUser)
        Me.pnlBody.Controls.Add(Me.txtAPath)
        Me.pnlBody.Controls.Add(Me.lblScat)
        Me.pnlBody.Controls.Add(Me.lblProxyAuthType)
        Me.pnlBody.Controls.Add(Me.lblAPath)
        Me.pnlBody.Controls.Add(Me.lblProxy)
        Me.pnlBody.Location = New System.Drawing.Point(11, 12)
        Me.pnlBody.Name = "pnlBody"
        Me.pnlBody.Size = New System.Drawing.Size(636, 480)
        Me.pnlBody.TabIndex = 0
        '
        'btnDPath
        '
        Me.btnDPath.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.btnDPath.Location = New System.Drawing.Point(578, 66)
        Me.btnDPath.Name = "btnDPath"
        Me.btnDPath.Size = New System.Drawing.Size(35, 23)
        Me.btnDPath.TabIndex = 6
        Me.btnDPath.Text = "..."
        Me.btnDPath.UseVisualStyleBackColor = True
        '
        'btnAPath
        '
        Me.btnAPath.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.btnAPath.Location = New System.Drawing.Point(578, 37)
        Me.btnAPath.Name = "btnAPath"
        Me.btnAPath.Size = New System.Drawing.Size(35, 23)
        Me.btnAPath.TabIndex = 3
        Me.btnAPath.Text = "..."
        Me.btnAPath.UseVisualStyleBackColor = True
        '
        'cmbProxyAuthType
        '
        Me.cmbProxyAuthType.ControlSetting.ViewItemName = "プロキシ認証タイプ"
        Me.cmbProxyAuthType.DisplayMember = "Naiyo2Char"
        Me.cmbProxyAuthType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProxyAuthType.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.cmbProxyAuthType.FormattingEnabled = True
        Me.cmbProxyAuthType.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cmbProxyAuthType.IsMultiColumn = True
        Me.cmbProxyAuthType.Location = New System.Drawing.Point(190, 127)
        Me.cmbProxyAuthType.MaxLength = 50
        Me.cmbProxyAuthType.MustInputType = DravaLia.Forms.ComboBoxExBase.MustInputTypeList.FreeInput
        Me.cmbProxyAuthType.Name = "cmbProxyAuthType"
        Me.cmbProxyAuthType.Size = New System.Drawing.Size(319, 24)
        Me.cmbProxyAuthType.TabIndex = 9
        Me.cmbProxyAuthType.ValueMember = "Naiyo1Char"
        '
        'txtProxyPassword
        '
        Me.txtProxyPassword.ControlFromToTarget = Nothing
        Me.txtProxyPassword.ControlSetting.ViewItemName = "プロキシ承認パスワード"
        Me.txtProxyPassword.ErrorCheckType = DravaLia.Forms.TextBoxExBase.ErrorCheckTypeList.Standard
        Me.txtProxyPassword.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.txtProxyPassword.IsMustInput = True
        Me.txtProxyPassword.Location = New System.Drawing.Point(190, 185)
        Me.txtProxyPassword.MaxLength = 40
        Me.txtProxyPassword.Name = "txtProxyPassword"
        Me.txtProxyPassword.Size = New System.Drawing.Size(424, 23)
        Me.txtProxyPassword.TabIndex = 13
        Me.txtProxyPassword.Text = "YOUR_PROXY_PASSWORD"
        '
        'pnlAws
        '
        Me.pnlAws.Controls.Add(Me.txtBucketName)
        Me.pnlAws.Controls.Add(Me.lblBucketName)
        Me.pnlAws.Controls.Add(Me.lblAws)
        Me.pnlAws.Controls.Add(Me.txtSecretKey)
        Me.pnlAws.Controls.Add(Me.lblSecretKey)
        Me.pnlAws.Controls.Add(Me.txtAccessKey)
        Me.pnlAws.Controls.Add(Me.lblAccessKey)
        Me.pnlAws.Controls.Add(Me.txtDbPort)
        Me.pnlAws.Controls.Add(Me.lblDbPort)
        Me.pnlAws.Controls.Add(Me.txtDbHost)
        Me.pnlAws.Controls.Add(Me.lblDbHost)
        Me.pnlAws.Controls.Add(Me.lblDbName)
        Me.pnlAws.Controls.Add(Me.txtDbName)
        Me.pnlAws.Controls.Add(Me.txtDbPassword)
        Me.pnlAws.Controls.Add(Me.lblDbPassword)
        Me.pnlAws.Controls.Add(Me.txtDbUser)
        Me.pnlAws.Controls.Add(Me.lblDbUser)
        Me.pnlAws.Controls.Add(Me.lblDb)
        Me.pnlAws.Controls.Add(Me.txtUpLoadKey)
        Me.pnlAws.Controls.Add(Me.lblUpLoadKey)
        Me.pnlAws.Controls.Add(Me.txtDownLoadKey)
        Me.pnlAws.Controls.Add(Me.lblDownLoadKey)
        Me.pnlAws.Location = New System.Drawing.Point(0, 216)
        Me.pnlAws.Name = "pnlAws"
        Me.pnlAws.Size = New System.Drawing.Size(632, 261)
        Me.pnlAws.TabIndex = 14
        '
        'txtBucketName
        '
        Me.txtBucketName.ControlFromToTarget = Nothing
        Me.txtBucketName.ControlSetting.ViewItemName = "バケット名"
        Me.txtBucketName.ErrorCheckType = DravaLia.Forms.TextBoxExBase.ErrorCheckTypeList.Standard
        Me.txtBucketName.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.txtBucketName.IsMustInput = True
        Me.txtBucketName.Location = New System.Drawing.Point(148, 88)
        Me.txtBucketName.MaxLength = 63
        Me.txtBucketName.Name = "txtBucketName"
        Me.txtBucketName.Size = New System.Drawing.Size(465, 23)
        Me.txtBucketName.TabIndex = 6
        Me.txtBucketName.Text = "password"
        '
        'lblBucketName
        '
        Me.lblBucketName.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblBucketName.IsDefaultTitleLabel = False
        Me.lblBucketName.IsMustTitleLabel = True
        Me.lblBucketName.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.SolidFill
        Me.lblBucketName.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Naiyo2
        Me.lblBucketName.Location = New System.Drawing.Point(15, 88)
        Me.lblBucketName.Name = "lblBucketName"
        Me.lblBucketName.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblBucketName.PatternBackColorA = System.Drawing.Color.LightCyan
        Me.lblBucketName.PatternBackColorB = System.Drawing.Color.LightCyan
        Me.lblBucketName.PatternBackColorC = System.Drawing.Color.LightCyan
        Me.lblBucketName.PatternBackColorD = System.Drawing.Color.LightCyan
        Me.lblBucketName.PatternBorderColorA = System.Drawing.Color.DarkCyan
        Me.lblBucketName.PatternBorderColorB = System.Drawing.Color.DarkCyan
        Me.lblBucketName.PatternBorderColorC = System.Drawing.Color.DarkCyan
        Me.lblBucketName.PatternBorderColorD = System.Drawing.Color.DarkCyan
        Me.lblBucketName.PatternBorderSizeA = 2.0!
        Me.lblBucketName.PatternBorderSizeB = 2.0!
        Me.lblBucketName.Size = New System.Drawing.Size(127, 23)
        Me.lblBucketName.TabIndex = 5
        Me.lblBucketName.Text = "バケット名"
        Me.lblBucketName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAws
        '
        Me.lblAws.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblAws.IsDefaultTitleLabel = False
        Me.lblAws.IsNamesLabel = True
        Me.lblAws.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.SolidFill
        Me.lblAws.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Naiyo2
        Me.lblAws.Location = New System.Drawing.Point(15, 2)
        Me.lblAws.Name = "lblAws"
        Me.lblAws.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblAws.PatternBackColorA = System.Drawing.Color.LightCyan
        Me.lblAws.PatternBackColorB = System.Drawing.Color.LightCyan
        Me.lblAws.PatternBackColorC = System.Drawing.Color.LightCyan
        Me.lblAws.PatternBackColorD = System.Drawing.Color.LightCyan
        Me.lblAws.PatternBorderColorA = System.Drawing.Color.DarkCyan
        Me.lblAws.PatternBorderColorB = System.Drawing.Color.DarkCyan
        Me.lblAws.PatternBorderColorC = System.Drawing.Color.DarkCyan
        Me.lblAws.PatternBorderColorD = System.Drawing.Color.DarkCyan
        Me.lblAws.PatternBorderSizeA = 2.0!
        Me.lblAws.PatternBorderSizeB = 2.0!
        Me.lblAws.Size = New System.Drawing.Size(609, 23)
        Me.lblAws.TabIndex = 0
        Me.lblAws.Text = "AWS設定情報"
        Me.lblAws.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSecretKey
        '
        Me.txtSecretKey.ControlFromToTarget = Nothing
        Me.txtSecretKey.ControlSetting.ViewItemName = "シークレットキー"
        Me.txtSecretKey.ErrorCheckType = DravaLia.Forms.TextBoxExBase.ErrorCheckTypeList.Standard
        Me.txtSecretKey.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.txtSecretKey.IsMustInput = True
        Me.txtSecretKey.Location = New System.Drawing.Point(148, 59)
        Me.txtSecretKey.MaxLength = 40
        Me.txtSecretKey.Name = "txtSecretKey"
        Me.txtSecretKey.Size = New System.Drawing.Size(465, 23)
        Me.txtSecretKey.TabIndex = 4
        Me.txtSecretKey.Text = "password"
        '
        'lblSecretKey
        '
        Me.lblSecretKey.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblSecretKey.IsDefaultTitleLabel = False
        Me.lblSecretKey.IsMustTitleLabel = True
        Me.lblSecretKey.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.SolidFill
        Me.lblSecretKey.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Naiyo2
        Me.lblSecretKey.Location = New System.Drawing.Point(15, 59)
        Me.lblSecretKey.Name = "lblSecretKey"
        Me.lblSecretKey.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblSecretKey.PatternBackColorA = System.Drawing.Color.LightCyan
        Me.lblSecretKey.PatternBackColorB = System.Drawing.Color.LightCyan
        Me.lblSecretKey.PatternBackColorC = System.Drawing.Color.LightCyan
        Me.lblSecretKey.PatternBackColorD = System.Drawing.Color.LightCyan
        Me.lblSecretKey.PatternBorderColorA = System.Drawing.Color.DarkCyan
        Me.lblSecretKey.PatternBorderColorB = System.Drawing.Color.DarkCyan
        Me.lblSecretKey.PatternBorderColorC = System.Drawing.Color.DarkCyan
        Me.lblSecretKey.PatternBorderColorD = System.Drawing.Color.DarkCyan
        Me.lblSecretKey.PatternBorderSizeA = 2.0!
        Me.lblSecretKey.PatternBorderSizeB = 2.0!
        Me.lblSecretKey.Size = New System.Drawing.Size(127, 23)
        Me.lblSecretKey.TabIndex = 3
        Me.lblSecretKey.Text = "シークレットキー"
        Me.lblSecretKey.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAccessKey
        '
        Me.txtAccessKey.ControlFromToTarget = Nothing
        Me.txtAccessKey.ControlSetting.ViewItemName = "アクセスキー"
        Me.txtAccessKey.ErrorCheckType = DravaLia.Forms.TextBoxExBase.ErrorCheckTypeList.Standard
        Me.txtAccessKey.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.txtAccessKey.IsMustInput = True
        Me.txtAccessKey.Location = New System.Drawing.Point(148, 30)
        Me.txtAccessKey.MaxLength = 40
        Me.txtAccessKey.Name = "txtAccessKey"
        Me.txtAccessKey.Size = New System.Drawing.Size(465, 23)
        Me.txtAccessKey.TabIndex = 2
        Me.txtAccessKey.Text = "YOUR_ACCESS_KEY"
        '
        'lblAccessKey
        '
        Me.lblAccessKey.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblAccessKey.IsDefaultTitleLabel = False
        Me.lblAccessKey.IsMustTitleLabel = True
        Me.lblAccessKey.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.SolidFill
        Me.lblAccessKey.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Naiyo2
        Me.lblAccessKey.Location = New System.Drawing.Point(15, 30)
        Me.lblAccessKey.Name = "lblAccessKey"
        Me.lblAccessKey.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblAccessKey.PatternBackColorA = System.Drawing.Color.LightCyan
        Me.lblAccessKey.PatternBackColorB = System.Drawing.Color.LightCyan
        Me.lblAccessKey.PatternBackColorC = System.Drawing.Color.LightCyan
        Me.lblAccessKey.PatternBackColorD = System.Drawing.Color.LightCyan
        Me.lblAccessKey.PatternBorderColorA = System.Drawing.Color.DarkCyan
        Me.lblAccessKey.PatternBorderColorB = System.Drawing.Color.DarkCyan
        Me.lblAccessKey.PatternBorderColorC = System.Drawing.Color.DarkCyan
        Me.lblAccessKey.PatternBorderColorD = System.Drawing.Color.DarkCyan
        Me.lblAccessKey.PatternBorderSizeA = 2.0!
        Me.lblAccessKey.PatternBorderSizeB = 2.0!
        Me.lblAccessKey.Size = New System.Drawing.Size(127, 23)
        Me.lblAccessKey.TabIndex = 1
        Me.lblAccessKey.Text = "アクセスキー"
        Me.lblAccessKey.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDbPort
        '
        Me.txtDbPort.ControlFromToTarget = Nothing
        Me.txtDbPort.ControlSetting.ViewItemName = "DBポート"
        Me.txtDbPort.ErrorCheckType = DravaLia.Forms.TextBoxExBase.ErrorCheckTypeList.Standard
        Me.txtDbPort.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.txtDbPort.IsMustInput = True
        LinkControlSetteing9.LinkControl = Me.lblDbPort
        Me.txtDbPort.LinkControl.Add(LinkControlSetteing9)
        Me.txtDbPort.Location = New System.Drawing.Point(453, 232)
        Me.txtDbPort.MaxLength = 5
        Me.txtDbPort.Name = "txtDbPort"
        Me.txtDbPort.Size = New System.Drawing.Size(160, 23)
        Me.txtDbPort.TabIndex = 21
        Me.txtDbPort.Text = "59626"
        '
        'txtDbHost
        '
        Me.txtDbHost.ControlFromToTarget = Nothing
        Me.txtDbHost.ControlSetting.ViewItemName = "DBホスト"
        Me.txtDbHost.ErrorCheckType = DravaLia.Forms.TextBoxExBase.ErrorCheckTypeList.Standard
        Me.txtDbHost.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.txtDbHost.IsMustInput = True
        LinkControlSetteing3.LinkControl = Me.lblDbHost
        Me.txtDbHost.LinkControl.Add(LinkControlSetteing3)
        Me.txtDbHost.Location = New System.Drawing.Point(453, 203)
        Me.txtDbHost.MaxLength = 64
        Me.txtDbHost.Name = "txtDbHost"
        Me.txtDbHost.Size = New System.Drawing.Size(160, 23)
        Me.txtDbHost.TabIndex = 19
        Me.txtDbHost.Text = "127.0.0.1"
        '
        'txtDbName
        '
        Me.txtDbName.ControlFromToTarget = Nothing
        Me.txtDbName.ControlSetting.ViewItemName = "DB名"
        Me.txtDbName.ErrorCheckType = DravaLia.Forms.TextBoxExBase.ErrorCheckTypeList.Standard
        Me.txtDbName.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.txtDbName.IsMustInput = True
        LinkControlSetteing4.LinkControl = Me.lblDbName
        Me.txtDbName.LinkControl.Add(LinkControlSetteing4)
        Me.txtDbName.Location = New System.Drawing.Point(453, 174)
        Me.txtDbName.MaxLength = 32
        Me.txtDbName.Name = "txtDbName"
        Me.txtDbName.Size = New System.Drawing.Size(160, 23)
        Me.txtDbName.TabIndex = 17
        Me.txtDbName.Text = "scmain"
        '
        'txtDbPassword
        '
        Me.txtDbPassword.ControlFromToTarget = Nothing
        Me.txtDbPassword.ControlSetting.ViewItemName = "DBパスワード"
        Me.txtDbPassword.ErrorCheckType = DravaLia.Forms.TextBoxExBase.ErrorCheckTypeList.Standard
        Me.txtDbPassword.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.txtDbPassword.IsMustInput = True
        LinkControlSetteing5.LinkControl = Me.lblDbPassword
        Me.txtDbPassword.LinkControl.Add(LinkControlSetteing5)
        Me.txtDbPassword.Location = New System.Drawing.Point(148, 203)
        Me.txtDbPassword.MaxLength = 32
        Me.txtDbPassword.Name = "txtDbPassword"
        Me.txtDbPassword.Size = New System.Drawing.Size(160, 23)
        Me.txtDbPassword.TabIndex = 15
        Me.txtDbPassword.Text = "YOUR_DB_PASSWORD"
        '
        'txtDbUser
        '
        Me.txtDbUser.ControlFromToTarget = Nothing
        Me.txtDbUser.ControlSetting.ViewItemName = "DBユーザ"
        Me.txtDbUser.ErrorCheckType = DravaLia.Forms.TextBoxExBase.ErrorCheckTypeList.Standard
        Me.txtDbUser.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.txtDbUser.IsMustInput = True
        LinkControlSetteing6.LinkControl = Me.lblDbUser
        Me.txtDbUser.LinkControl.Add(LinkControlSetteing6)
        Me.txtDbUser.Location = New System.Drawing.Point(148, 174)
        Me.txtDbUser.MaxLength = 32
        Me.txtDbUser.Name = "txtDbUser"
        Me.txtDbUser.Size = New System.Drawing.Size(160, 23)
        Me.txtDbUser.TabIndex = 13
        Me.txtDbUser.Text = "scmain"
        '
        'lblDb
        '
        Me.lblDb.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblDb.IsDefaultTitleLabel = False
        Me.lblDb.IsNamesLabel = True
        Me.lblDb.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.SolidFill
        Me.lblDb.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Naiyo2
        Me.lblDb.Location = New System.Drawing.Point(15, 147)
        Me.lblDb.Name = "lblDb"
        Me.lblDb.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblDb.PatternBackColorA = System.Drawing.Color.LightCyan
        Me.lblDb.PatternBackColorB = System.Drawing.Color.LightCyan
        Me.lblDb.PatternBackColorC = System.Drawing.Color.LightCyan
        Me.lblDb.PatternBackColorD = System.Drawing.Color.LightCyan
        Me.lblDb.PatternBorderColorA = System.Drawing.Color.DarkCyan
        Me.lblDb.PatternBorderColorB = System.Drawing.Color.DarkCyan
        Me.lblDb.PatternBorderColorC = System.Drawing.Color.DarkCyan
        Me.lblDb.PatternBorderColorD = System.Drawing.Color.DarkCyan
        Me.lblDb.PatternBorderSizeA = 2.0!
        Me.lblDb.PatternBorderSizeB = 2.0!
        Me.lblDb.Size = New System.Drawing.Size(609, 23)
        Me.lblDb.TabIndex = 11
        Me.lblDb.Text = "DB接続情報"
        Me.lblDb.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtUpLoadKey
        '
        Me.txtUpLoadKey.ControlFromToTarget = Nothing
        Me.txtUpLoadKey.ControlSetting.ViewItemName = "アップロードキー"
        Me.txtUpLoadKey.ErrorCheckType = DravaLia.Forms.TextBoxExBase.ErrorCheckTypeList.Standard
        Me.txtUpLoadKey.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.txtUpLoadKey.IsMustInput = True
        Me.txtUpLoadKey.Location = New System.Drawing.Point(453, 117)
        Me.txtUpLoadKey.MaxLength = 1024
        Me.txtUpLoadKey.Name = "txtUpLoadKey"
        Me.txtUpLoadKey.Size = New System.Drawing.Size(160, 23)
        Me.txtUpLoadKey.TabIndex = 10
        Me.txtUpLoadKey.Text = "ScGetInfo/UpLoad"
        '
        'lblUpLoadKey
        '
        Me.lblUpLoadKey.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblUpLoadKey.IsDefaultTitleLabel = False
        Me.lblUpLoadKey.IsMustTitleLabel = True
        Me.lblUpLoadKey.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.SolidFill
        Me.lblUpLoadKey.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Naiyo2
        Me.lblUpLoadKey.Location = New System.Drawing.Point(323, 117)
        Me.lblUpLoadKey.Name = "lblUpLoadKey"
        Me.lblUpLoadKey.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblUpLoadKey.PatternBackColorA = System.Drawing.Color.LightCyan
        Me.lblUpLoadKey.PatternBackColorB = System.Drawing.Color.LightCyan
        Me.lblUpLoadKey.PatternBackColorC = System.Drawing.Color.LightCyan
        Me.lblUpLoadKey.PatternBackColorD = System.Drawing.Color.LightCyan
        Me.lblUpLoadKey.PatternBorderColorA = System.Drawing.Color.DarkCyan
        Me.lblUpLoadKey.PatternBorderColorB = System.Drawing.Color.DarkCyan
        Me.lblUpLoadKey.PatternBorderColorC = System.Drawing.Color.DarkCyan
        Me.lblUpLoadKey.PatternBorderColorD = System.Drawing.Color.DarkCyan
        Me.lblUpLoadKey.PatternBorderSizeA = 2.0!
        Me.lblUpLoadKey.PatternBorderSizeB = 2.0!
        Me.lblUpLoadKey.Size = New System.Drawing.Size(124, 23)
        Me.lblUpLoadKey.TabIndex = 9
        Me.lblUpLoadKey.Text = "アップロードKey"
        Me.lblUpLoadKey.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDownLoadKey
        '
        Me.txtDownLoadKey.ControlFromToTarget = Nothing
        Me.txtDownLoadKey.ControlSetting.ViewItemName = "ダウンロードキー"
        Me.txtDownLoadKey.ErrorCheckType = DravaLia.Forms.TextBoxExBase.ErrorCheckTypeList.Standard
        Me.txtDownLoadKey.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.txtDownLoadKey.IsMustInput = True
        Me.txtDownLoadKey.Location = New System.Drawing.Point(148, 117)
        Me.txtDownLoadKey.MaxLength = 1024
        Me.txtDownLoadKey.Name = "txtDownLoadKey"
        Me.txtDownLoadKey.Size = New System.Drawing.Size(159, 23)
        Me.txtDownLoadKey.TabIndex = 8
        Me.txtDownLoadKey.Text = "ScGetInfo/DownLoad"
        '
        'lblDownLoadKey
        '
        Me.lblDownLoadKey.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblDownLoadKey.IsDefaultTitleLabel = False
        Me.lblDownLoadKey.IsMustTitleLabel = True
        Me.lblDownLoadKey.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.SolidFill
        Me.lblDownLoadKey.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Naiyo2
        Me.lblDownLoadKey.Location = New System.Drawing.Point(15, 117)
        Me.lblDownLoadKey.Name = "lblDownLoadKey"
        Me.lblDownLoadKey.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblDownLoadKey.PatternBackColorA = System.Drawing.Color.LightCyan
        Me.lblDownLoadKey.PatternBackColorB = System.Drawing.Color.LightCyan
        Me.lblDownLoadKey.PatternBackColorC = System.Drawing.Color.LightCyan
        Me.lblDownLoadKey.PatternBackColorD = System.Drawing.Color.LightCyan
        Me.lblDownLoadKey.PatternBorderColorA = System.Drawing.Color.DarkCyan
        Me.lblDownLoadKey.PatternBorderColorB = System.Drawing.Color.DarkCyan
        Me.lblDownLoadKey.PatternBorderColorC = System.Drawing.Color.DarkCyan
        Me.lblDownLoadKey.PatternBorderColorD = System.Drawing.Color.DarkCyan
        Me.lblDownLoadKey.PatternBorderSizeA = 2.0!
        Me.lblDownLoadKey.PatternBorderSizeB = 2.0!
        Me.lblDownLoadKey.Size = New System.Drawing.Size(127, 23)
        Me.lblDownLoadKey.TabIndex = 7
        Me.lblDownLoadKey.Text = "ダウンロードKey"
        Me.lblDownLoadKey.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProxyPassword
        '
        Me.lblProxyPassword.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblProxyPassword.IsDefaultTitleLabel = False
        Me.lblProxyPassword.IsMustTitleLabel = True
        Me.lblProxyPassword.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.SolidFill
        Me.lblProxyPassword.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Naiyo2
        Me.lblProxyPassword.Location = New System.Drawing.Point(15, 186)
        Me.lblProxyPassword.Name = "lblProxyPassword"
        Me.lblProxyPassword.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblProxyPassword.PatternBackColorA = System.Drawing.Color.LightCyan
        Me.lblProxyPassword.PatternBackColorB = System.Drawing.Color.LightCyan
        Me.lblProxyPassword.PatternBackColorC = System.Drawing.Color.LightCyan
        Me.lblProxyPassword.PatternBackColorD = System.Drawing.Color.LightCyan
        Me.lblProxyPassword.PatternBorderColorA = System.Drawing.Color.DarkCyan
        Me.lblProxyPassword.PatternBorderColorB = System.Drawing.Color.DarkCyan
        Me.lblProxyPassword.PatternBorderColorC = System.Drawing.Color.DarkCyan
        Me.lblProxyPassword.PatternBorderColorD = System.Drawing.Color.DarkCyan
        Me.lblProxyPassword.PatternBorderSizeA = 2.0!
        Me.lblProxyPassword.PatternBorderSizeB = 2.0!
        Me.lblProxyPassword.Size = New System.Drawing.Size(169, 23)
        Me.lblProxyPassword.TabIndex = 12
        Me.lblProxyPassword.Text = "プロキシ認証パスワード"
        Me.lblProxyPassword.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDPath
        '
        Me.txtDPath.ControlFromToTarget = Nothing
        Me.txtDPath.ControlSetting.ViewItemName = "ユーザ設定情報(DPath)"
        Me.txtDPath.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.txtDPath.IsMustInput = True
        Me.txtDPath.Location = New System.Drawing.Point(148, 66)
        Me.txtDPath.MaxLength = 500
        Me.txtDPath.Name = "txtDPath"
        Me.txtDPath.Size = New System.Drawing.Size(424, 23)
        Me.txtDPath.TabIndex = 5
        Me.txtDPath.Text = "C:\WelteVio\scUserData3"
        '
        'txtProxyUser
        '
        Me.txtProxyUser.ControlFromToTarget = Nothing
        Me.txtProxyUser.ControlSetting.ViewItemName = "プロキシ承認ユーザ名"
        Me.txtProxyUser.ErrorCheckType = DravaLia.Forms.TextBoxExBase.ErrorCheckTypeList.Standard
        Me.txtProxyUser.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.txtProxyUser.IsMustInput = True
        Me.txtProxyUser.Location = New System.Drawing.Point(190, 156)
        Me.txtProxyUser.MaxLength = 40
        Me.txtProxyUser.Name = "txtProxyUser"
        Me.txtProxyUser.Size = New System.Drawing.Size(424, 23)
        Me.txtProxyUser.TabIndex = 11
        Me.txtProxyUser.Text = "sctest2025"
        '
        'lblDPath
        '
        Me.lblDPath.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblDPath.IsDefaultTitleLabel = False
        Me.lblDPath.IsMustTitleLabel = True
        Me.lblDPath.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.SolidFill
        Me.lblDPath.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Naiyo2
        Me.lblDPath.Location = New System.Drawing.Point(15, 66)
        Me.lblDPath.Name = "lblDPath"
        Me.lblDPath.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblDPath.PatternBackColorA = System.Drawing.Color.LightCyan
        Me.lblDPath.PatternBackColorB = System.Drawing.Color.LightCyan
        Me.lblDPath.PatternBackColorC = System.Drawing.Color.LightCyan
        Me.lblDPath.PatternBackColorD = System.Drawing.Color.LightCyan
        Me.lblDPath.PatternBorderColorA = System.Drawing.Color.DarkCyan
        Me.lblDPath.PatternBorderColorB = System.Drawing.Color.DarkCyan
        Me.lblDPath.PatternBorderColorC = System.Drawing.Color.DarkCyan
        Me.lblDPath.PatternBorderColorD = System.Drawing.Color.DarkCyan
        Me.lblDPath.PatternBorderSizeA = 2.0!
        Me.lblDPath.PatternBorderSizeB = 2.0!
        Me.lblDPath.Size = New System.Drawing.Size(127, 23)
        Me.lblDPath.TabIndex = 4
        Me.lblDPath.Text = "DPath"
        Me.lblDPath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProxyUser
        '
        Me.lblProxyUser.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblProxyUser.IsDefaultTitleLabel = False
        Me.lblProxyUser.IsMustTitleLabel = True
        Me.lblProxyUser.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.SolidFill
        Me.lblProxyUser.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Naiyo2
        Me.lblProxyUser.Location = New System.Drawing.Point(15, 157)
        Me.lblProxyUser.Name = "lblProxyUser"
        Me.lblProxyUser.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblProxyUser.PatternBackColorA = System.Drawing.Color.LightCyan
        Me.lblProxyUser.PatternBackColorB = System.Drawing.Color.LightCyan
        Me.lblProxyUser.PatternBackColorC = System.Drawing.Color.LightCyan
        Me.lblProxyUser.PatternBackColorD = System.Drawing.Color.LightCyan
        Me.lblProxyUser.PatternBorderColorA = System.Drawing.Color.DarkCyan
        Me.lblProxyUser.PatternBorderColorB = System.Drawing.Color.DarkCyan
        Me.lblProxyUser.PatternBorderColorC = System.Drawing.Color.DarkCyan
        Me.lblProxyUser.PatternBorderColorD = System.Drawing.Color.DarkCyan
        Me.lblProxyUser.PatternBorderSizeA = 2.0!
        Me.lblProxyUser.PatternBorderSizeB = 2.0!
        Me.lblProxyUser.Size = New System.Drawing.Size(169, 23)
        Me.lblProxyUser.TabIndex = 10
        Me.lblProxyUser.Text = "プロキシ認証ユーザ名"
        Me.lblProxyUser.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAPath
        '
        Me.txtAPath.ControlFromToTarget = Nothing
        Me.txtAPath.ControlSetting.ViewItemName = "アプリケーションフォルダ(APath)"
        Me.txtAPath.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.txtAPath.IsMustInput = True
        Me.txtAPath.Location = New System.Drawing.Point(148, 37)
        Me.txtAPath.MaxLength = 500
        Me.txtAPath.Name = "txtAPath"
        Me.txtAPath.Size = New System.Drawing.Size(424, 23)
        Me.txtAPath.TabIndex = 2
        Me.txtAPath.Text = "C:\WelteVio\SmartCat3"
        '
        'lblScat
        '
        Me.lblScat.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblScat.IsDefaultTitleLabel = False
        Me.lblScat.IsNamesLabel = True
        Me.lblScat.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.SolidFill
        Me.lblScat.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Naiyo2
        Me.lblScat.Location = New System.Drawing.Point(15, 9)
        Me.lblScat.Name = "lblScat"
        Me.lblScat.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblScat.PatternBackColorA = System.Drawing.Color.LightCyan
        Me.lblScat.PatternBackColorB = System.Drawing.Color.LightCyan
        Me.lblScat.PatternBackColorC = System.Drawing.Color.LightCyan
        Me.lblScat.PatternBackColorD = System.Drawing.Color.LightCyan
        Me.lblScat.PatternBorderColorA = System.Drawing.Color.DarkCyan
        Me.lblScat.PatternBorderColorB = System.Drawing.Color.DarkCyan
        Me.lblScat.PatternBorderColorC = System.Drawing.Color.DarkCyan
        Me.lblScat.PatternBorderColorD = System.Drawing.Color.DarkCyan
        Me.lblScat.PatternBorderSizeA = 2.0!
        Me.lblScat.PatternBorderSizeB = 2.0!
        Me.lblScat.Size = New System.Drawing.Size(609, 23)
        Me.lblScat.TabIndex = 0
        Me.lblScat.Text = "スマートCat環境"
        Me.lblScat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProxyAuthType
        '
        Me.lblProxyAuthType.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblProxyAuthType.IsDefaultTitleLabel = False
        Me.lblProxyAuthType.IsMustTitleLabel = True
        Me.lblProxyAuthType.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.SolidFill
        Me.lblProxyAuthType.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Naiyo2
        Me.lblProxyAuthType.Location = New System.Drawing.Point(15, 127)
        Me.lblProxyAuthType.Name = "lblProxyAuthType"
        Me.lblProxyAuthType.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblProxyAuthType.PatternBackColorA = System.Drawing.Color.LightCyan
        Me.lblProxyAuthType.PatternBackColorB = System.Drawing.Color.LightCyan
        Me.lblProxyAuthType.PatternBackColorC = System.Drawing.Color.LightCyan
        Me.lblProxyAuthType.PatternBackColorD = System.Drawing.Color.LightCyan
        Me.lblProxyAuthType.PatternBorderColorA = System.Drawing.Color.DarkCyan
        Me.lblProxyAuthType.PatternBorderColorB = System.Drawing.Color.DarkCyan
        Me.lblProxyAuthType.PatternBorderColorC = System.Drawing.Color.DarkCyan
        Me.lblProxyAuthType.PatternBorderColorD = System.Drawing.Color.DarkCyan
        Me.lblProxyAuthType.PatternBorderSizeA = 2.0!
        Me.lblProxyAuthType.PatternBorderSizeB = 2.0!
        Me.lblProxyAuthType.Size = New System.Drawing.Size(169, 23)
        Me.lblProxyAuthType.TabIndex = 8
        Me.lblProxyAuthType.Text = "プロキシ認証"
        Me.lblProxyAuthType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAPath
        '
        Me.lblAPath.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblAPath.IsDefaultTitleLabel = False
        Me.lblAPath.IsMustTitleLabel = True
        Me.lblAPath.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.SolidFill
        Me.lblAPath.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Naiyo2
        Me.lblAPath.Location = New System.Drawing.Point(15, 37)
        Me.lblAPath.Name = "lblAPath"
        Me.lblAPath.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblAPath.PatternBackColorA = System.Drawing.Color.LightCyan
        Me.lblAPath.PatternBackColorB = System.Drawing.Color.LightCyan
        Me.lblAPath.PatternBackColorC = System.Drawing.Color.LightCyan
        Me.lblAPath.PatternBackColorD = System.Drawing.Color.LightCyan
        Me.lblAPath.PatternBorderColorA = System.Drawing.Color.DarkCyan
        Me.lblAPath.PatternBorderColorB = System.Drawing.Color.DarkCyan
        Me.lblAPath.PatternBorderColorC = System.Drawing.Color.DarkCyan
        Me.lblAPath.PatternBorderColorD = System.Drawing.Color.DarkCyan
        Me.lblAPath.PatternBorderSizeA = 2.0!
        Me.lblAPath.PatternBorderSizeB = 2.0!
        Me.lblAPath.Size = New System.Drawing.Size(127, 23)
        Me.lblAPath.TabIndex = 1
        Me.lblAPath.Text = "APath"
        Me.lblAPath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProxy
        '
        Me.lblProxy.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblProxy.IsDefaultTitleLabel = False
        Me.lblProxy.IsNamesLabel = True
        Me.lblProxy.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.SolidFill
        Me.lblProxy.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Naiyo2
        Me.lblProxy.Location = New System.Drawing.Point(15, 98)
        Me.lblProxy.Name = "lblProxy"
        Me.lblProxy.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblProxy.PatternBackColorA = System.Drawing.Color.LightCyan
        Me.lblProxy.PatternBackColorB = System.Drawing.Color.LightCyan
        Me.lblProxy.PatternBackColorC = System.Drawing.Color.LightCyan
        Me.lblProxy.PatternBackColorD = System.Drawing.Color.LightCyan
        Me.lblProxy.PatternBorderColorA = System.Drawing.Color.DarkCyan
        Me.lblProxy.PatternBorderColorB = System.Drawing.Color.DarkCyan
        Me.lblProxy.PatternBorderColorC = System.Drawing.Color.DarkCyan
        Me.lblProxy.PatternBorderColorD = System.Drawing.Color.DarkCyan
        Me.lblProxy.PatternBorderSizeA = 2.0!
        Me.lblProxy.PatternBorderSizeB = 2.0!
        Me.lblProxy.Size = New System.Drawing.Size(609, 23)
        Me.lblProxy.TabIndex = 7
        Me.lblProxy.Text = "プロキシ設定情報"
        Me.lblProxy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSEnd
        '
        Me.btnSEnd.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSEnd.IsExitButton = True
        Me.btnSEnd.Location = New System.Drawing.Point(486, 495)
        Me.btnSEnd.Name = "btnSEnd"
        Me.btnSEnd.ShowWaitWindow = DravaLia.Forms.ButtonExBase.ShowWaitWindowList.Show
        Me.btnSEnd.Size = New System.Drawing.Size(149, 52)
        Me.btnSEnd.TabIndex = 2
        Me.btnSEnd.Text = "終了"
        Me.btnSEnd.UseVisualStyleBackColor = True
        '
        'fbdAPath
        '
        Me.fbdAPath.FolderPathAccessKey = "GetInfoAutoSet"
        Me.fbdAPath.FolderPathLinkControl = Me.txtAPath
        Me.fbdAPath.FolderPathSaveDir = "PatternFolder"
        Me.fbdAPath.FolderPathSaveDirMode = DravaLia.Forms.FolderBrowserDialogExBase.FolderPathSaveDirModeList.Windows
        Me.fbdAPath.FolderPathSaveFilePf = "PatternPath"
        '
        'btnSUp
        '
        Me.btnSUp.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSUp.Location = New System.Drawing.Point(331, 495)
        Me.btnSUp.Name = "btnSUp"
        Me.btnSUp.ShowWaitWindow = DravaLia.Forms.ButtonExBase.ShowWaitWindowList.Show
        Me.btnSUp.Size = New System.Drawing.Size(149, 52)
        Me.btnSUp.TabIndex = 1
        Me.btnSUp.Text = "更新"
        Me.btnSUp.UseVisualStyleBackColor = True
        '
        'fbdDPath
        '
        Me.fbdDPath.FolderPathAccessKey = "GetInfoAutoSet"
        Me.fbdDPath.FolderPathLinkControl = Me.txtDPath
        Me.fbdDPath.FolderPathSaveDir = "PatternFolder"
        Me.fbdDPath.FolderPathSaveDirMode = DravaLia.Forms.FolderBrowserDialogExBase.FolderPathSaveDirModeList.Windows
        Me.fbdDPath.FolderPathSaveFilePf = "PatternPath"
        '
        'Bon720S
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(656, 553)
        Me.Controls.Add(Me.btnSEnd)
        Me.Controls.Add(Me.btnSUp)
        Me.Controls.Add(Me.pnlBody)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        InputAreaPanelsSetting1.InputPanel = Me.pnlBody
        Me.InputAreaPanels.Add(InputAreaPanelsSetting1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Bon720S"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "設定情報"
        Me.pnlBody.ResumeLayout(False)
        Me.pnlBody.PerformLayout()
        Me.pnlAws.ResumeLayout(False)
        Me.pnlAws.PerformLayout()
        CType(Me.MyErrProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlBody As GetScInfoForAWS.Forms.PanelEx
    Friend WithEvents fbdAPath As GetScInfoForAWS.Forms.FolderBrowserDialogEx
    Friend WithEvents lblAPath As GetScInfoForAWS.Forms.LabelEx
    Friend WithEvents txtDPath As GetScInfoForAWS.Forms.TextBoxEx
    Friend WithEvents lblDPath As GetScInfoForAWS.Forms.LabelEx
    Friend WithEvents txtAPath As GetScInfoForAWS.Forms.TextBoxEx
    Friend WithEvents lblScat As GetScInfoForAWS.Forms.LabelEx
    Friend WithEvents btnSEnd As GetScInfoForAWS.Forms.ButtonEx
    Friend WithEvents btnSUp As GetScInfoForAWS.Forms.ButtonEx
    Friend WithEvents pnlAws As GetScInfoForAWS.Forms.PanelEx
    Friend WithEvents txtProxyPassword As GetScInfoForAWS.Forms.TextBoxEx
    Friend WithEvents lblProxyPassword As GetScInfoForAWS.Forms.LabelEx
    Friend WithEvents txtProxyUser As GetScInfoForAWS.Forms.TextBoxEx
    Friend WithEvents lblProxyUser As GetScInfoForAWS.Forms.LabelEx
    Friend WithEvents lblProxyAuthType As GetScInfoForAWS.Forms.LabelEx
    Friend WithEvents lblProxy As GetScInfoForAWS.Forms.LabelEx
    Friend WithEvents txtUpLoadKey As GetScInfoForAWS.Forms.TextBoxEx
    Friend WithEvents lblUpLoadKey As GetScInfoForAWS.Forms.LabelEx
    Friend WithEvents txtDownLoadKey As GetScInfoForAWS.Forms.TextBoxEx
    Friend WithEvents lblDownLoadKey As GetScInfoForAWS.Forms.LabelEx
    Friend WithEvents lblDb As GetScInfoForAWS.Forms.LabelEx
    Friend WithEvents txtDbUser As GetScInfoForAWS.Forms.TextBoxEx
    Friend WithEvents lblDbUser As GetScInfoForAWS.Forms.LabelEx
    Friend WithEvents txtDbPassword As GetScInfoForAWS.Forms.TextBoxEx
    Friend WithEvents lblDbPassword As GetScInfoForAWS.Forms.LabelEx
    Friend WithEvents lblDbName As GetScInfoForAWS.Forms.LabelEx
    Friend WithEvents txtDbName As GetScInfoForAWS.Forms.TextBoxEx
    Friend WithEvents txtDbHost As GetScInfoForAWS.Forms.TextBoxEx
    Friend WithEvents lblDbHost As GetScInfoForAWS.Forms.LabelEx
    Friend WithEvents txtDbPort As GetScInfoForAWS.Forms.TextBoxEx
    Friend WithEvents lblDbPort As GetScInfoForAWS.Forms.LabelEx
    Friend WithEvents txtSecretKey As GetScInfoForAWS.Forms.TextBoxEx
    Friend WithEvents lblSecretKey As GetScInfoForAWS.Forms.LabelEx
    Friend WithEvents txtAccessKey As GetScInfoForAWS.Forms.TextBoxEx
    Friend WithEvents lblAccessKey As GetScInfoForAWS.Forms.LabelEx
    Friend WithEvents lblAws As GetScInfoForAWS.Forms.LabelEx
    Friend WithEvents cmbProxyAuthType As GetScInfoForAWS.Forms.ComboBoxEx
    Friend WithEvents txtBucketName As GetScInfoForAWS.Forms.TextBoxEx
    Friend WithEvents lblBucketName As GetScInfoForAWS.Forms.LabelEx
    Friend WithEvents fbdDPath As GetScInfoForAWS.Forms.FolderBrowserDialogEx
    Friend WithEvents btnDPath As GetScInfoForAWS.Forms.ButtonEx
    Friend WithEvents btnAPath As GetScInfoForAWS.Forms.ButtonEx
End Class

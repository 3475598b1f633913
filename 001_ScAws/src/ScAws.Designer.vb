<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScAws
    Inherits Sc_Aws.Forms.FormEx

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

    Friend WithEvents pnlAWS As Sc_Aws.Forms.PanelEx
    Friend WithEvents txtProxyPort As Sc_Aws.Forms.TextBoxEx
    Friend WithEvents lblProxyPort As Sc_Aws.Forms.LabelEx
    Friend WithEvents lblProxyUserName As Sc_Aws.Forms.LabelEx
    Friend WithEvents lblProxyPassword As Sc_Aws.Forms.LabelEx
    Friend WithEvents lblAccessKey As Sc_Aws.Forms.LabelEx
    Friend WithEvents rdbTeigiNon As Sc_Aws.Forms.RadioButtonEx
    Friend WithEvents btnEnd As Sc_Aws.Forms.ButtonEx
    Friend WithEvents btnRun As Sc_Aws.Forms.ButtonEx
    Friend WithEvents txtProxyUserName As Sc_Aws.Forms.TextBoxEx
    Friend WithEvents txtProxyPassword As Sc_Aws.Forms.TextBoxEx
    Friend WithEvents lblProxy As Sc_Aws.Forms.LabelEx
    Friend WithEvents txtSecretKey As Sc_Aws.Forms.TextBoxEx
    Friend WithEvents lblSecretKey As Sc_Aws.Forms.LabelEx
    Friend WithEvents txtAccessKey As Sc_Aws.Forms.TextBoxEx
    Friend WithEvents lblAmazonS3Client As Sc_Aws.Forms.LabelEx
    Friend WithEvents lblPutObjectRequest As Sc_Aws.Forms.LabelEx
    Friend WithEvents txtKey As Sc_Aws.Forms.TextBoxEx
    Friend WithEvents lblKey As Sc_Aws.Forms.LabelEx
    Friend WithEvents txtBucketName As Sc_Aws.Forms.TextBoxEx
    Friend WithEvents lblBucketName As Sc_Aws.Forms.LabelEx
    Friend WithEvents btnUpDwLoadFile As Sc_Aws.Forms.ButtonEx
    Friend WithEvents txtUpLoadFile As Sc_Aws.Forms.TextBoxEx
    Friend WithEvents lblUpLoadFile As Sc_Aws.Forms.LabelEx
    Friend WithEvents ofdUpLoad As Sc_Aws.Forms.OpenFileDialogEx
    Friend WithEvents pnlSystemType As Sc_Aws.Forms.PanelEx
    Friend WithEvents rdbDownLoad As Sc_Aws.Forms.RadioButtonEx
    Friend WithEvents rdbUpLoad As Sc_Aws.Forms.RadioButtonEx
    Friend WithEvents LabelEx1 As Sc_Aws.Forms.LabelEx
    Friend WithEvents lblSystemType As Sc_Aws.Forms.LabelEx
    Friend WithEvents txtProxyHost As Sc_Aws.Forms.TextBoxEx
    Friend WithEvents lblProxyHost As Sc_Aws.Forms.LabelEx
    Friend WithEvents lblDownLoadFileName As Sc_Aws.Forms.LabelEx
    Friend WithEvents txtDownLoadFileName As Sc_Aws.Forms.TextBoxEx
    Friend WithEvents txtDownLoadFolder As Sc_Aws.Forms.TextBoxEx
    Friend WithEvents fbdDownLoad As Sc_Aws.Forms.FolderBrowserDialogEx
    Friend WithEvents pnlTani As Sc_Aws.Forms.PanelEx
    Friend WithEvents rdbFolder As Sc_Aws.Forms.RadioButtonEx
    Friend WithEvents rdbFile As Sc_Aws.Forms.RadioButtonEx
    Friend WithEvents rdbFileList As Sc_Aws.Forms.RadioButtonEx
    Friend WithEvents rdbDelete As Sc_Aws.Forms.RadioButtonEx

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim ControlFromTo1 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
    Dim ControlFromTo2 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
    Dim ControlFromTo3 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
    Dim ControlFromTo4 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
    Dim ControlFromTo5 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
    Dim ControlFromTo6 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
    Dim ControlFromTo7 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
    Dim ControlFromTo8 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
    Dim ControlFromTo9 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
    Dim ControlFromTo10 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
    Dim ControlFromTo11 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ScAws))
    Dim InputAreaPanelsSetting1 As DravaLia.Forms.InputAreaPanelsSetting = New DravaLia.Forms.InputAreaPanelsSetting()
    Me.lblDownLoadFileName = New Sc_Aws.Forms.LabelEx()
    Me.lblUpLoadFile = New Sc_Aws.Forms.LabelEx()
    Me.lblProxyHost = New Sc_Aws.Forms.LabelEx()
    Me.lblKey = New Sc_Aws.Forms.LabelEx()
    Me.lblBucketName = New Sc_Aws.Forms.LabelEx()
    Me.lblSecretKey = New Sc_Aws.Forms.LabelEx()
    Me.lblAccessKey = New Sc_Aws.Forms.LabelEx()
    Me.lblProxyPassword = New Sc_Aws.Forms.LabelEx()
    Me.lblProxyUserName = New Sc_Aws.Forms.LabelEx()
    Me.lblProxyPort = New Sc_Aws.Forms.LabelEx()
    Me.pnlAWS = New Sc_Aws.Forms.PanelEx()
    Me.pnlTani = New Sc_Aws.Forms.PanelEx()
    Me.rdbFileList = New Sc_Aws.Forms.RadioButtonEx()
    Me.rdbFolder = New Sc_Aws.Forms.RadioButtonEx()
    Me.rdbFile = New Sc_Aws.Forms.RadioButtonEx()
    Me.txtDownLoadFileName = New Sc_Aws.Forms.TextBoxEx()
    Me.txtDownLoadFolder = New Sc_Aws.Forms.TextBoxEx()
    Me.txtProxyHost = New Sc_Aws.Forms.TextBoxEx()
    Me.pnlSystemType = New Sc_Aws.Forms.PanelEx()
    Me.rdbDelete = New Sc_Aws.Forms.RadioButtonEx()
    Me.rdbDownLoad = New Sc_Aws.Forms.RadioButtonEx()
    Me.rdbUpLoad = New Sc_Aws.Forms.RadioButtonEx()
    Me.LabelEx1 = New Sc_Aws.Forms.LabelEx()
    Me.lblSystemType = New Sc_Aws.Forms.LabelEx()
    Me.btnUpDwLoadFile = New Sc_Aws.Forms.ButtonEx()
    Me.txtUpLoadFile = New Sc_Aws.Forms.TextBoxEx()
    Me.lblPutObjectRequest = New Sc_Aws.Forms.LabelEx()
    Me.txtKey = New Sc_Aws.Forms.TextBoxEx()
    Me.txtBucketName = New Sc_Aws.Forms.TextBoxEx()
    Me.lblAmazonS3Client = New Sc_Aws.Forms.LabelEx()
    Me.txtSecretKey = New Sc_Aws.Forms.TextBoxEx()
    Me.txtAccessKey = New Sc_Aws.Forms.TextBoxEx()
    Me.lblProxy = New Sc_Aws.Forms.LabelEx()
    Me.txtProxyPassword = New Sc_Aws.Forms.TextBoxEx()
    Me.txtProxyUserName = New Sc_Aws.Forms.TextBoxEx()
    Me.btnEnd = New Sc_Aws.Forms.ButtonEx()
    Me.btnRun = New Sc_Aws.Forms.ButtonEx()
    Me.txtProxyPort = New Sc_Aws.Forms.TextBoxEx()
    Me.ofdUpLoad = New Sc_Aws.Forms.OpenFileDialogEx()
    Me.fbdDownLoad = New Sc_Aws.Forms.FolderBrowserDialogEx()
    Me.pnlAWS.SuspendLayout
    Me.pnlTani.SuspendLayout
    Me.pnlSystemType.SuspendLayout
    CType(Me.MyErrProvider,System.ComponentModel.ISupportInitialize).BeginInit
    Me.SuspendLayout
    '
    'lblDownLoadFileName
    '
    Me.lblDownLoadFileName.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Bold)
    Me.lblDownLoadFileName.IsDefaultTitleLabel = false
    Me.lblDownLoadFileName.IsMustTitleLabel = true
    Me.lblDownLoadFileName.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.Fixed
    Me.lblDownLoadFileName.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
    Me.lblDownLoadFileName.Location = New System.Drawing.Point(16, 393)
    Me.lblDownLoadFileName.Name = "lblDownLoadFileName"
    Me.lblDownLoadFileName.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
    Me.lblDownLoadFileName.PatternBackColorA = System.Drawing.Color.LightCyan
    Me.lblDownLoadFileName.PatternBackColorB = System.Drawing.Color.LightCyan
    Me.lblDownLoadFileName.PatternBackColorC = System.Drawing.Color.LightCyan
    Me.lblDownLoadFileName.PatternBackColorD = System.Drawing.Color.LightCyan
    Me.lblDownLoadFileName.PatternBorderColorA = System.Drawing.Color.DarkCyan
    Me.lblDownLoadFileName.PatternBorderColorB = System.Drawing.Color.DarkCyan
    Me.lblDownLoadFileName.PatternBorderColorC = System.Drawing.Color.DarkCyan
    Me.lblDownLoadFileName.PatternBorderColorD = System.Drawing.Color.DarkCyan
    Me.lblDownLoadFileName.PatternBorderSizeA = 2!
    Me.lblDownLoadFileName.PatternBorderSizeB = 2!
    Me.lblDownLoadFileName.Size = New System.Drawing.Size(127, 23)
    Me.lblDownLoadFileName.TabIndex = 29
    Me.lblDownLoadFileName.Text = "FileName"
    Me.lblDownLoadFileName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.lblDownLoadFileName.Visible = false
    '
    'lblUpLoadFile
    '
    Me.lblUpLoadFile.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Bold)
    Me.lblUpLoadFile.IsDefaultTitleLabel = false
    Me.lblUpLoadFile.IsMustTitleLabel = true
    Me.lblUpLoadFile.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.Fixed
    Me.lblUpLoadFile.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
    Me.lblUpLoadFile.Location = New System.Drawing.Point(16, 364)
    Me.lblUpLoadFile.Name = "lblUpLoadFile"
    Me.lblUpLoadFile.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
    Me.lblUpLoadFile.PatternBackColorA = System.Drawing.Color.LightCyan
    Me.lblUpLoadFile.PatternBackColorB = System.Drawing.Color.LightCyan
    Me.lblUpLoadFile.PatternBackColorC = System.Drawing.Color.LightCyan
    Me.lblUpLoadFile.PatternBackColorD = System.Drawing.Color.LightCyan
    Me.lblUpLoadFile.PatternBorderColorA = System.Drawing.Color.DarkCyan
    Me.lblUpLoadFile.PatternBorderColorB = System.Drawing.Color.DarkCyan
    Me.lblUpLoadFile.PatternBorderColorC = System.Drawing.Color.DarkCyan
    Me.lblUpLoadFile.PatternBorderColorD = System.Drawing.Color.DarkCyan
    Me.lblUpLoadFile.PatternBorderSizeA = 2!
    Me.lblUpLoadFile.PatternBorderSizeB = 2!
    Me.lblUpLoadFile.Size = New System.Drawing.Size(127, 23)
    Me.lblUpLoadFile.TabIndex = 21
    Me.lblUpLoadFile.Text = "UpDwLoadFile"
    Me.lblUpLoadFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblProxyHost
    '
    Me.lblProxyHost.Enabled = false
    Me.lblProxyHost.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Bold)
    Me.lblProxyHost.IsDefaultTitleLabel = false
    Me.lblProxyHost.IsMustTitleLabel = true
    Me.lblProxyHost.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.Fixed
    Me.lblProxyHost.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
    Me.lblProxyHost.Location = New System.Drawing.Point(15, 100)
    Me.lblProxyHost.Name = "lblProxyHost"
    Me.lblProxyHost.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
    Me.lblProxyHost.PatternBackColorA = System.Drawing.Color.LightCyan
    Me.lblProxyHost.PatternBackColorB = System.Drawing.Color.LightCyan
    Me.lblProxyHost.PatternBackColorC = System.Drawing.Color.LightCyan
    Me.lblProxyHost.PatternBackColorD = System.Drawing.Color.LightCyan
    Me.lblProxyHost.PatternBorderColorA = System.Drawing.Color.DarkCyan
    Me.lblProxyHost.PatternBorderColorB = System.Drawing.Color.DarkCyan
    Me.lblProxyHost.PatternBorderColorC = System.Drawing.Color.DarkCyan
    Me.lblProxyHost.PatternBorderColorD = System.Drawing.Color.DarkCyan
    Me.lblProxyHost.PatternBorderSizeA = 2!
    Me.lblProxyHost.PatternBorderSizeB = 2!
    Me.lblProxyHost.Size = New System.Drawing.Size(127, 23)
    Me.lblProxyHost.TabIndex = 25
    Me.lblProxyHost.Text = "Host"
    Me.lblProxyHost.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblKey
    '
    Me.lblKey.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Bold)
    Me.lblKey.IsDefaultTitleLabel = false
    Me.lblKey.IsMustTitleLabel = true
    Me.lblKey.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.Fixed
    Me.lblKey.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
    Me.lblKey.Location = New System.Drawing.Point(15, 335)
    Me.lblKey.Name = "lblKey"
    Me.lblKey.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
    Me.lblKey.PatternBackColorA = System.Drawing.Color.LightCyan
    Me.lblKey.PatternBackColorB = System.Drawing.Color.LightCyan
    Me.lblKey.PatternBackColorC = System.Drawing.Color.LightCyan
    Me.lblKey.PatternBackColorD = System.Drawing.Color.LightCyan
    Me.lblKey.PatternBorderColorA = System.Drawing.Color.DarkCyan
    Me.lblKey.PatternBorderColorB = System.Drawing.Color.DarkCyan
    Me.lblKey.PatternBorderColorC = System.Drawing.Color.DarkCyan
    Me.lblKey.PatternBorderColorD = System.Drawing.Color.DarkCyan
    Me.lblKey.PatternBorderSizeA = 2!
    Me.lblKey.PatternBorderSizeB = 2!
    Me.lblKey.Size = New System.Drawing.Size(127, 23)
    Me.lblKey.TabIndex = 19
    Me.lblKey.Text = "Key（S3）"
    Me.lblKey.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblBucketName
    '
    Me.lblBucketName.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Bold)
    Me.lblBucketName.IsDefaultTitleLabel = false
    Me.lblBucketName.IsMustTitleLabel = true
    Me.lblBucketName.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.Fixed
    Me.lblBucketName.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
    Me.lblBucketName.Location = New System.Drawing.Point(16, 306)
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
    Me.lblBucketName.PatternBorderSizeA = 2!
    Me.lblBucketName.PatternBorderSizeB = 2!
    Me.lblBucketName.Size = New System.Drawing.Size(127, 23)
    Me.lblBucketName.TabIndex = 16
    Me.lblBucketName.Text = "BucketName"
    Me.lblBucketName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblSecretKey
    '
    Me.lblSecretKey.Enabled = false
    Me.lblSecretKey.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Bold)
    Me.lblSecretKey.IsDefaultTitleLabel = false
    Me.lblSecretKey.IsMustTitleLabel = true
    Me.lblSecretKey.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.Fixed
    Me.lblSecretKey.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
    Me.lblSecretKey.Location = New System.Drawing.Point(15, 247)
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
    Me.lblSecretKey.PatternBorderSizeA = 2!
    Me.lblSecretKey.PatternBorderSizeB = 2!
    Me.lblSecretKey.Size = New System.Drawing.Size(127, 23)
    Me.lblSecretKey.TabIndex = 13
    Me.lblSecretKey.Text = "SecretKey"
    Me.lblSecretKey.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblAccessKey
    '
    Me.lblAccessKey.Enabled = false
    Me.lblAccessKey.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Bold)
    Me.lblAccessKey.IsDefaultTitleLabel = false
    Me.lblAccessKey.IsMustTitleLabel = true
    Me.lblAccessKey.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.Fixed
    Me.lblAccessKey.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
    Me.lblAccessKey.Location = New System.Drawing.Point(16, 218)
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
    Me.lblAccessKey.PatternBorderSizeA = 2!
    Me.lblAccessKey.PatternBorderSizeB = 2!
    Me.lblAccessKey.Size = New System.Drawing.Size(127, 23)
    Me.lblAccessKey.TabIndex = 11
    Me.lblAccessKey.Text = "AccessKey"
    Me.lblAccessKey.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblProxyPassword
    '
    Me.lblProxyPassword.Enabled = false
    Me.lblProxyPassword.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Bold)
    Me.lblProxyPassword.IsDefaultTitleLabel = false
    Me.lblProxyPassword.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.Fixed
    Me.lblProxyPassword.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
    Me.lblProxyPassword.Location = New System.Drawing.Point(16, 159)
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
    Me.lblProxyPassword.PatternBorderSizeA = 2!
    Me.lblProxyPassword.PatternBorderSizeB = 2!
    Me.lblProxyPassword.Size = New System.Drawing.Size(127, 23)
    Me.lblProxyPassword.TabIndex = 8
    Me.lblProxyPassword.Text = "Password"
    Me.lblProxyPassword.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblProxyUserName
    '
    Me.lblProxyUserName.Enabled = false
    Me.lblProxyUserName.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Bold)
    Me.lblProxyUserName.IsDefaultTitleLabel = false
    Me.lblProxyUserName.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.Fixed
    Me.lblProxyUserName.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
    Me.lblProxyUserName.Location = New System.Drawing.Point(16, 129)
    Me.lblProxyUserName.Name = "lblProxyUserName"
    Me.lblProxyUserName.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
    Me.lblProxyUserName.PatternBackColorA = System.Drawing.Color.LightCyan
    Me.lblProxyUserName.PatternBackColorB = System.Drawing.Color.LightCyan
    Me.lblProxyUserName.PatternBackColorC = System.Drawing.Color.LightCyan
    Me.lblProxyUserName.PatternBackColorD = System.Drawing.Color.LightCyan
    Me.lblProxyUserName.PatternBorderColorA = System.Drawing.Color.DarkCyan
    Me.lblProxyUserName.PatternBorderColorB = System.Drawing.Color.DarkCyan
    Me.lblProxyUserName.PatternBorderColorC = System.Drawing.Color.DarkCyan
    Me.lblProxyUserName.PatternBorderColorD = System.Drawing.Color.DarkCyan
    Me.lblProxyUserName.PatternBorderSizeA = 2!
    Me.lblProxyUserName.PatternBorderSizeB = 2!
    Me.lblProxyUserName.Size = New System.Drawing.Size(127, 23)
    Me.lblProxyUserName.TabIndex = 6
    Me.lblProxyUserName.Text = "UserName"
    Me.lblProxyUserName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblProxyPort
    '
    Me.lblProxyPort.Enabled = false
    Me.lblProxyPort.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Bold)
    Me.lblProxyPort.IsDefaultTitleLabel = false
    Me.lblProxyPort.IsMustTitleLabel = true
    Me.lblProxyPort.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.Fixed
    Me.lblProxyPort.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
    Me.lblProxyPort.Location = New System.Drawing.Point(505, 100)
    Me.lblProxyPort.Name = "lblProxyPort"
    Me.lblProxyPort.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
    Me.lblProxyPort.PatternBackColorA = System.Drawing.Color.LightCyan
    Me.lblProxyPort.PatternBackColorB = System.Drawing.Color.LightCyan
    Me.lblProxyPort.PatternBackColorC = System.Drawing.Color.LightCyan
    Me.lblProxyPort.PatternBackColorD = System.Drawing.Color.LightCyan
    Me.lblProxyPort.PatternBorderColorA = System.Drawing.Color.DarkCyan
    Me.lblProxyPort.PatternBorderColorB = System.Drawing.Color.DarkCyan
    Me.lblProxyPort.PatternBorderColorC = System.Drawing.Color.DarkCyan
    Me.lblProxyPort.PatternBorderColorD = System.Drawing.Color.DarkCyan
    Me.lblProxyPort.PatternBorderSizeA = 2!
    Me.lblProxyPort.PatternBorderSizeB = 2!
    Me.lblProxyPort.Size = New System.Drawing.Size(127, 23)
    Me.lblProxyPort.TabIndex = 4
    Me.lblProxyPort.Text = "Port"
    Me.lblProxyPort.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'pnlAWS
    '
    Me.pnlAWS.AutoSize = true
    Me.pnlAWS.Controls.Add(Me.pnlTani)
    Me.pnlAWS.Controls.Add(Me.lblDownLoadFileName)
    Me.pnlAWS.Controls.Add(Me.txtDownLoadFileName)
    Me.pnlAWS.Controls.Add(Me.txtDownLoadFolder)
    Me.pnlAWS.Controls.Add(Me.txtProxyHost)
    Me.pnlAWS.Controls.Add(Me.lblProxyHost)
    Me.pnlAWS.Controls.Add(Me.pnlSystemType)
    Me.pnlAWS.Controls.Add(Me.LabelEx1)
    Me.pnlAWS.Controls.Add(Me.lblSystemType)
    Me.pnlAWS.Controls.Add(Me.btnUpDwLoadFile)
    Me.pnlAWS.Controls.Add(Me.txtUpLoadFile)
    Me.pnlAWS.Controls.Add(Me.lblUpLoadFile)
    Me.pnlAWS.Controls.Add(Me.lblPutObjectRequest)
    Me.pnlAWS.Controls.Add(Me.txtKey)
    Me.pnlAWS.Controls.Add(Me.lblKey)
    Me.pnlAWS.Controls.Add(Me.txtBucketName)
    Me.pnlAWS.Controls.Add(Me.lblBucketName)
    Me.pnlAWS.Controls.Add(Me.lblAmazonS3Client)
    Me.pnlAWS.Controls.Add(Me.txtSecretKey)
    Me.pnlAWS.Controls.Add(Me.lblSecretKey)
    Me.pnlAWS.Controls.Add(Me.txtAccessKey)
    Me.pnlAWS.Controls.Add(Me.lblProxy)
    Me.pnlAWS.Controls.Add(Me.txtProxyPassword)
    Me.pnlAWS.Controls.Add(Me.txtProxyUserName)
    Me.pnlAWS.Controls.Add(Me.btnEnd)
    Me.pnlAWS.Controls.Add(Me.btnRun)
    Me.pnlAWS.Controls.Add(Me.lblAccessKey)
    Me.pnlAWS.Controls.Add(Me.lblProxyPassword)
    Me.pnlAWS.Controls.Add(Me.lblProxyUserName)
    Me.pnlAWS.Controls.Add(Me.txtProxyPort)
    Me.pnlAWS.Controls.Add(Me.lblProxyPort)
    Me.pnlAWS.Location = New System.Drawing.Point(11, 12)
    Me.pnlAWS.Name = "pnlAWS"
    Me.pnlAWS.Size = New System.Drawing.Size(690, 474)
    Me.pnlAWS.TabIndex = 0
    '
    'pnlTani
    '
    Me.pnlTani.Controls.Add(Me.rdbFileList)
    Me.pnlTani.Controls.Add(Me.rdbFolder)
    Me.pnlTani.Controls.Add(Me.rdbFile)
    Me.pnlTani.Location = New System.Drawing.Point(378, 335)
    Me.pnlTani.Name = "pnlTani"
    Me.pnlTani.Size = New System.Drawing.Size(309, 25)
    Me.pnlTani.TabIndex = 3
    '
    'rdbFileList
    '
    Me.rdbFileList.AutoSize = true
    Me.rdbFileList.Font = New System.Drawing.Font("MS UI Gothic", 12!)
    Me.rdbFileList.Location = New System.Drawing.Point(222, 3)
    Me.rdbFileList.Name = "rdbFileList"
    Me.rdbFileList.Size = New System.Drawing.Size(74, 20)
    Me.rdbFileList.TabIndex = 2
    Me.rdbFileList.Text = "FileList"
    Me.rdbFileList.UseVisualStyleBackColor = true
    '
    'rdbFolder
    '
    Me.rdbFolder.AutoSize = true
    Me.rdbFolder.Font = New System.Drawing.Font("MS UI Gothic", 12!)
    Me.rdbFolder.Location = New System.Drawing.Point(109, 3)
    Me.rdbFolder.Name = "rdbFolder"
    Me.rdbFolder.Size = New System.Drawing.Size(68, 20)
    Me.rdbFolder.TabIndex = 1
    Me.rdbFolder.Text = "Folder"
    Me.rdbFolder.UseVisualStyleBackColor = true
    '
    'rdbFile
    '
    Me.rdbFile.AutoSize = true
    Me.rdbFile.Checked = true
    Me.rdbFile.Font = New System.Drawing.Font("MS UI Gothic", 12!)
    Me.rdbFile.Location = New System.Drawing.Point(6, 3)
    Me.rdbFile.Name = "rdbFile"
    Me.rdbFile.Size = New System.Drawing.Size(49, 20)
    Me.rdbFile.TabIndex = 0
    Me.rdbFile.TabStop = true
    Me.rdbFile.Text = "File"
    Me.rdbFile.UseVisualStyleBackColor = true
    '
    'txtDownLoadFileName
    '
    Me.txtDownLoadFileName.ControlFromToTarget = Nothing
    Me.txtDownLoadFileName.ControlSetting.ViewItemName = "DownLoadFileName"
    Me.txtDownLoadFileName.Font = New System.Drawing.Font("MS UI Gothic", 12!)
    Me.txtDownLoadFileName.IsMustInput = true
    ControlFromTo1.LinkControl = Me.lblDownLoadFileName
    Me.txtDownLoadFileName.LinkControl.Add(ControlFromTo1)
    Me.txtDownLoadFileName.Location = New System.Drawing.Point(149, 393)
    Me.txtDownLoadFileName.MaxLength = 1000
    Me.txtDownLoadFileName.Name = "txtDownLoadFileName"
    Me.txtDownLoadFileName.Size = New System.Drawing.Size(222, 23)
    Me.txtDownLoadFileName.TabIndex = 28
    Me.txtDownLoadFileName.Visible = false
    '
    'txtDownLoadFolder
    '
    Me.txtDownLoadFolder.ControlFromToTarget = Nothing
    Me.txtDownLoadFolder.ControlSetting.ViewItemName = "DownLoadFolder"
    Me.txtDownLoadFolder.Font = New System.Drawing.Font("MS UI Gothic", 12!)
    Me.txtDownLoadFolder.IsMustInput = true
    ControlFromTo2.LinkControl = Me.lblUpLoadFile
    Me.txtDownLoadFolder.LinkControl.Add(ControlFromTo2)
    Me.txtDownLoadFolder.Location = New System.Drawing.Point(150, 364)
    Me.txtDownLoadFolder.MaxLength = 1000
    Me.txtDownLoadFolder.Name = "txtDownLoadFolder"
    Me.txtDownLoadFolder.Size = New System.Drawing.Size(496, 23)
    Me.txtDownLoadFolder.TabIndex = 27
    Me.txtDownLoadFolder.Visible = false
    '
    'txtProxyHost
    '
    Me.txtProxyHost.ControlFromToTarget = Nothing
    Me.txtProxyHost.ControlSetting.ViewItemName = "Host"
    Me.txtProxyHost.Font = New System.Drawing.Font("MS UI Gothic", 12!)
    Me.txtProxyHost.IsMustInput = true
    ControlFromTo3.LinkControl = Me.lblProxyHost
    Me.txtProxyHost.LinkControl.Add(ControlFromTo3)
    Me.txtProxyHost.Location = New System.Drawing.Point(148, 100)
    Me.txtProxyHost.MaxLength = 300
    Me.txtProxyHost.Name = "txtProxyHost"
    Me.txtProxyHost.Size = New System.Drawing.Size(351, 23)
    Me.txtProxyHost.TabIndex = 26
    Me.txtProxyHost.TabStop = false
    Me.txtProxyHost.Text = "proxy.example"
    '
    'pnlSystemType
    '
    Me.pnlSystemType.Controls.Add(Me.rdbDelete)
    Me.pnlSystemType.Controls.Add(Me.rdbDownLoad)
    Me.pnlSystemType.Controls.Add(Me.rdbUpLoad)
    Me.pnlSystemType.Location = New System.Drawing.Point(144, 38)
    Me.pnlSystemType.Name = "pnlSystemType"
    Me.pnlSystemType.Size = New System.Drawing.Size(488, 25)
    Me.pnlSystemType.TabIndex = 2
    '
    'rdbDelete
    '
    Me.rdbDelete.AutoSize = true
    Me.rdbDelete.Font = New System.Drawing.Font("MS UI Gothic", 12!)
    Me.rdbDelete.Location = New System.Drawing.Point(329, 2)
    Me.rdbDelete.Name = "rdbDelete"
    Me.rdbDelete.Size = New System.Drawing.Size(120, 20)
    Me.rdbDelete.TabIndex = 2
    Me.rdbDelete.Text = "S3 File Delete"
    Me.rdbDelete.UseVisualStyleBackColor = true
    '
    'rdbDownLoad
    '
    Me.rdbDownLoad.AutoSize = true
    Me.rdbDownLoad.Font = New System.Drawing.Font("MS UI Gothic", 12!)
    Me.rdbDownLoad.Location = New System.Drawing.Point(155, 2)
    Me.rdbDownLoad.Name = "rdbDownLoad"
    Me.rdbDownLoad.Size = New System.Drawing.Size(95, 20)
    Me.rdbDownLoad.TabIndex = 1
    Me.rdbDownLoad.Text = "DownLoad"
    Me.rdbDownLoad.UseVisualStyleBackColor = true
    '
    'rdbUpLoad
    '
    Me.rdbUpLoad.AutoSize = true
    Me.rdbUpLoad.Checked = true
    Me.rdbUpLoad.Font = New System.Drawing.Font("MS UI Gothic", 12!)
    Me.rdbUpLoad.Location = New System.Drawing.Point(6, 3)
    Me.rdbUpLoad.Name = "rdbUpLoad"
    Me.rdbUpLoad.Size = New System.Drawing.Size(77, 20)
    Me.rdbUpLoad.TabIndex = 0
    Me.rdbUpLoad.TabStop = true
    Me.rdbUpLoad.Text = "UpLoad"
    Me.rdbUpLoad.UseVisualStyleBackColor = true
    '
    'LabelEx1
    '
    Me.LabelEx1.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Bold)
    Me.LabelEx1.IsDefaultTitleLabel = false
    Me.LabelEx1.IsMustTitleLabel = true
    Me.LabelEx1.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.Fixed
    Me.LabelEx1.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
    Me.LabelEx1.Location = New System.Drawing.Point(16, 40)
    Me.LabelEx1.Name = "LabelEx1"
    Me.LabelEx1.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
    Me.LabelEx1.PatternBackColorA = System.Drawing.Color.LightCyan
    Me.LabelEx1.PatternBackColorB = System.Drawing.Color.LightCyan
    Me.LabelEx1.PatternBackColorC = System.Drawing.Color.LightCyan
    Me.LabelEx1.PatternBackColorD = System.Drawing.Color.LightCyan
    Me.LabelEx1.PatternBorderColorA = System.Drawing.Color.DarkCyan
    Me.LabelEx1.PatternBorderColorB = System.Drawing.Color.DarkCyan
    Me.LabelEx1.PatternBorderColorC = System.Drawing.Color.DarkCyan
    Me.LabelEx1.PatternBorderColorD = System.Drawing.Color.DarkCyan
    Me.LabelEx1.PatternBorderSizeA = 2!
    Me.LabelEx1.PatternBorderSizeB = 2!
    Me.LabelEx1.Size = New System.Drawing.Size(127, 23)
    Me.LabelEx1.TabIndex = 1
    Me.LabelEx1.Text = "Port"
    Me.LabelEx1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblSystemType
    '
    Me.lblSystemType.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Bold)
    Me.lblSystemType.IsDefaultTitleLabel = false
    Me.lblSystemType.IsNamesLabel = true
    Me.lblSystemType.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.Fixed
    Me.lblSystemType.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
    Me.lblSystemType.Location = New System.Drawing.Point(16, 12)
    Me.lblSystemType.Name = "lblSystemType"
    Me.lblSystemType.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
    Me.lblSystemType.PatternBackColorA = System.Drawing.Color.LightCyan
    Me.lblSystemType.PatternBackColorB = System.Drawing.Color.LightCyan
    Me.lblSystemType.PatternBackColorC = System.Drawing.Color.LightCyan
    Me.lblSystemType.PatternBackColorD = System.Drawing.Color.LightCyan
    Me.lblSystemType.PatternBorderColorA = System.Drawing.Color.DarkCyan
    Me.lblSystemType.PatternBorderColorB = System.Drawing.Color.DarkCyan
    Me.lblSystemType.PatternBorderColorC = System.Drawing.Color.DarkCyan
    Me.lblSystemType.PatternBorderColorD = System.Drawing.Color.DarkCyan
    Me.lblSystemType.PatternBorderSizeA = 2!
    Me.lblSystemType.PatternBorderSizeB = 2!
    Me.lblSystemType.Size = New System.Drawing.Size(671, 23)
    Me.lblSystemType.TabIndex = 0
    Me.lblSystemType.Text = "SystemType"
    Me.lblSystemType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'btnUpDwLoadFile
    '
    Me.btnUpDwLoadFile.Font = New System.Drawing.Font("MS UI Gothic", 12!)
    Me.btnUpDwLoadFile.Location = New System.Drawing.Point(652, 364)
    Me.btnUpDwLoadFile.Name = "btnUpDwLoadFile"
    Me.btnUpDwLoadFile.ShowWaitWindow = DravaLia.Forms.ButtonExBase.ShowWaitWindowList.Necessary
    Me.btnUpDwLoadFile.Size = New System.Drawing.Size(35, 23)
    Me.btnUpDwLoadFile.TabIndex = 18
    Me.btnUpDwLoadFile.Text = "..."
    Me.btnUpDwLoadFile.UseVisualStyleBackColor = true
    '
    'txtUpLoadFile
    '
    Me.txtUpLoadFile.ControlFromToTarget = Nothing
    Me.txtUpLoadFile.ControlSetting.ViewItemName = "UpLoadFile"
    Me.txtUpLoadFile.Font = New System.Drawing.Font("MS UI Gothic", 12!)
    Me.txtUpLoadFile.IsMustInput = true
    ControlFromTo4.LinkControl = Me.lblUpLoadFile
    Me.txtUpLoadFile.LinkControl.Add(ControlFromTo4)
    Me.txtUpLoadFile.Location = New System.Drawing.Point(150, 364)
    Me.txtUpLoadFile.MaxLength = 1000
    Me.txtUpLoadFile.Name = "txtUpLoadFile"
    Me.txtUpLoadFile.Size = New System.Drawing.Size(496, 23)
    Me.txtUpLoadFile.TabIndex = 22
    '
    'lblPutObjectRequest
    '
    Me.lblPutObjectRequest.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Bold)
    Me.lblPutObjectRequest.IsDefaultTitleLabel = false
    Me.lblPutObjectRequest.IsNamesLabel = true
    Me.lblPutObjectRequest.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.Fixed
    Me.lblPutObjectRequest.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
    Me.lblPutObjectRequest.Location = New System.Drawing.Point(15, 280)
    Me.lblPutObjectRequest.Name = "lblPutObjectRequest"
    Me.lblPutObjectRequest.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
    Me.lblPutObjectRequest.PatternBackColorA = System.Drawing.Color.LightCyan
    Me.lblPutObjectRequest.PatternBackColorB = System.Drawing.Color.LightCyan
    Me.lblPutObjectRequest.PatternBackColorC = System.Drawing.Color.LightCyan
    Me.lblPutObjectRequest.PatternBackColorD = System.Drawing.Color.LightCyan
    Me.lblPutObjectRequest.PatternBorderColorA = System.Drawing.Color.DarkCyan
    Me.lblPutObjectRequest.PatternBorderColorB = System.Drawing.Color.DarkCyan
    Me.lblPutObjectRequest.PatternBorderColorC = System.Drawing.Color.DarkCyan
    Me.lblPutObjectRequest.PatternBorderColorD = System.Drawing.Color.DarkCyan
    Me.lblPutObjectRequest.PatternBorderSizeA = 2!
    Me.lblPutObjectRequest.PatternBorderSizeB = 2!
    Me.lblPutObjectRequest.Size = New System.Drawing.Size(672, 23)
    Me.lblPutObjectRequest.TabIndex = 15
    Me.lblPutObjectRequest.Text = "Object"
    Me.lblPutObjectRequest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'txtKey
    '
    Me.txtKey.ControlFromToTarget = Nothing
    Me.txtKey.ControlSetting.ViewItemName = "Key"
    Me.txtKey.Font = New System.Drawing.Font("MS UI Gothic", 12!)
    Me.txtKey.IsMustInput = true
    ControlFromTo5.LinkControl = Me.lblKey
    Me.txtKey.LinkControl.Add(ControlFromTo5)
    Me.txtKey.Location = New System.Drawing.Point(149, 335)
    Me.txtKey.MaxLength = 50
    Me.txtKey.Name = "txtKey"
    Me.txtKey.Size = New System.Drawing.Size(223, 23)
    Me.txtKey.TabIndex = 20
    '
    'txtBucketName
    '
    Me.txtBucketName.ControlFromToTarget = Nothing
    Me.txtBucketName.ControlSetting.ViewItemName = "BUcketName"
    Me.txtBucketName.Font = New System.Drawing.Font("MS UI Gothic", 12!)
    Me.txtBucketName.IsMustInput = true
    ControlFromTo6.LinkControl = Me.lblBucketName
    Me.txtBucketName.LinkControl.Add(ControlFromTo6)
    Me.txtBucketName.Location = New System.Drawing.Point(150, 306)
    Me.txtBucketName.MaxLength = 50
    Me.txtBucketName.Name = "txtBucketName"
    Me.txtBucketName.Size = New System.Drawing.Size(222, 23)
    Me.txtBucketName.TabIndex = 17
    Me.txtBucketName.Text = "sctest20250225"
    '
    'lblAmazonS3Client
    '
    Me.lblAmazonS3Client.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Bold)
    Me.lblAmazonS3Client.IsDefaultTitleLabel = false
    Me.lblAmazonS3Client.IsNamesLabel = true
    Me.lblAmazonS3Client.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.Fixed
    Me.lblAmazonS3Client.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
    Me.lblAmazonS3Client.Location = New System.Drawing.Point(15, 192)
    Me.lblAmazonS3Client.Name = "lblAmazonS3Client"
    Me.lblAmazonS3Client.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
    Me.lblAmazonS3Client.PatternBackColorA = System.Drawing.Color.LightCyan
    Me.lblAmazonS3Client.PatternBackColorB = System.Drawing.Color.LightCyan
    Me.lblAmazonS3Client.PatternBackColorC = System.Drawing.Color.LightCyan
    Me.lblAmazonS3Client.PatternBackColorD = System.Drawing.Color.LightCyan
    Me.lblAmazonS3Client.PatternBorderColorA = System.Drawing.Color.DarkCyan
    Me.lblAmazonS3Client.PatternBorderColorB = System.Drawing.Color.DarkCyan
    Me.lblAmazonS3Client.PatternBorderColorC = System.Drawing.Color.DarkCyan
    Me.lblAmazonS3Client.PatternBorderColorD = System.Drawing.Color.DarkCyan
    Me.lblAmazonS3Client.PatternBorderSizeA = 2!
    Me.lblAmazonS3Client.PatternBorderSizeB = 2!
    Me.lblAmazonS3Client.Size = New System.Drawing.Size(672, 23)
    Me.lblAmazonS3Client.TabIndex = 10
    Me.lblAmazonS3Client.Text = "S3Client"
    Me.lblAmazonS3Client.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'txtSecretKey
    '
    Me.txtSecretKey.ControlFromToTarget = Nothing
    Me.txtSecretKey.ControlSetting.ViewItemName = "SecretKey"
    Me.txtSecretKey.Font = New System.Drawing.Font("MS UI Gothic", 12!)
    Me.txtSecretKey.IsMustInput = true
    ControlFromTo7.LinkControl = Me.lblSecretKey
    Me.txtSecretKey.LinkControl.Add(ControlFromTo7)
    Me.txtSecretKey.Location = New System.Drawing.Point(149, 247)
    Me.txtSecretKey.MaxLength = 50
    Me.txtSecretKey.Name = "txtSecretKey"
    Me.txtSecretKey.Size = New System.Drawing.Size(340, 23)
    Me.txtSecretKey.TabIndex = 14
    Me.txtSecretKey.Text = "YOUR_SECRET_KEY"
    '
    'txtAccessKey
    '
    Me.txtAccessKey.ControlFromToTarget = Nothing
    Me.txtAccessKey.ControlSetting.ViewItemName = "AccessKey"
    Me.txtAccessKey.Font = New System.Drawing.Font("MS UI Gothic", 12!)
    Me.txtAccessKey.IsMustInput = true
    ControlFromTo8.LinkControl = Me.lblAccessKey
    Me.txtAccessKey.LinkControl.Add(ControlFromTo8)
    Me.txtAccessKey.Location = New System.Drawing.Point(150, 218)
    Me.txtAccessKey.MaxLength = 50
    Me.txtAccessKey.Name = "txtAccessKey"
    Me.txtAccessKey.Size = New System.Drawing.Size(339, 23)
    Me.txtAccessKey.TabIndex = 12
    Me.txtAccessKey.Text = "YOUR_ACCESS_KEY"
    '
    'lblProxy
    '
    Me.lblProxy.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Bold)
    Me.lblProxy.IsDefaultTitleLabel = false
    Me.lblProxy.IsNamesLabel = true
    Me.lblProxy.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.Fixed
    Me.lblProxy.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
    Me.lblProxy.Location = New System.Drawing.Point(16, 74)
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
    Me.lblProxy.PatternBorderSizeA = 2!
    Me.lblProxy.PatternBorderSizeB = 2!
    Me.lblProxy.Size = New System.Drawing.Size(515, 23)
    Me.lblProxy.TabIndex = 3
    Me.lblProxy.Text = "Proxy"
    Me.lblProxy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'txtProxyPassword
    '
    Me.txtProxyPassword.ControlFromToTarget = Nothing
    Me.txtProxyPassword.ControlSetting.ViewItemName = "Password"
    Me.txtProxyPassword.Font = New System.Drawing.Font("MS UI Gothic", 12!)
    ControlFromTo9.LinkControl = Me.lblProxyPassword
    Me.txtProxyPassword.LinkControl.Add(ControlFromTo9)
    Me.txtProxyPassword.Location = New System.Drawing.Point(150, 159)
    Me.txtProxyPassword.MaxLength = 20
    Me.txtProxyPassword.Name = "txtProxyPassword"
    Me.txtProxyPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
    Me.txtProxyPassword.Size = New System.Drawing.Size(222, 23)
    Me.txtProxyPassword.TabIndex = 9
    Me.txtProxyPassword.Text = "YOUR_PROXY_PASS"
    '
    'txtProxyUserName
    '
    Me.txtProxyUserName.ControlFromToTarget = Nothing
    Me.txtProxyUserName.ControlSetting.ViewItemName = "UserName"
    Me.txtProxyUserName.Font = New System.Drawing.Font("MS UI Gothic", 12!)
    ControlFromTo10.LinkControl = Me.lblProxyUserName
    Me.txtProxyUserName.LinkControl.Add(ControlFromTo10)
    Me.txtProxyUserName.Location = New System.Drawing.Point(150, 129)
    Me.txtProxyUserName.MaxLength = 20
    Me.txtProxyUserName.Name = "txtProxyUserName"
    Me.txtProxyUserName.Size = New System.Drawing.Size(222, 23)
    Me.txtProxyUserName.TabIndex = 7
    Me.txtProxyUserName.Text = "proxyuser"
    '
    'btnEnd
    '
    Me.btnEnd.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
    Me.btnEnd.IsExitButton = true
    Me.btnEnd.Location = New System.Drawing.Point(538, 419)
    Me.btnEnd.Name = "btnEnd"
    Me.btnEnd.ShowWaitWindow = DravaLia.Forms.ButtonExBase.ShowWaitWindowList.Necessary
    Me.btnEnd.Size = New System.Drawing.Size(149, 52)
    Me.btnEnd.TabIndex = 24
    Me.btnEnd.Text = "終了"
    Me.btnEnd.UseVisualStyleBackColor = true
    '
    'btnRun
    '
    Me.btnRun.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
    Me.btnRun.Location = New System.Drawing.Point(383, 419)
    Me.btnRun.Name = "btnRun"
    Me.btnRun.ShowWaitWindow = DravaLia.Forms.ButtonExBase.ShowWaitWindowList.Necessary
    Me.btnRun.Size = New System.Drawing.Size(149, 52)
    Me.btnRun.TabIndex = 23
    Me.btnRun.Text = "実行"
    Me.btnRun.UseVisualStyleBackColor = true
    '
    'txtProxyPort
    '
    Me.txtProxyPort.ControlFromToTarget = Nothing
    Me.txtProxyPort.ControlSetting.ViewItemName = "Port"
    Me.txtProxyPort.Font = New System.Drawing.Font("MS UI Gothic", 12!)
    Me.txtProxyPort.IsMustInput = true
    ControlFromTo11.LinkControl = Me.lblProxyPort
    Me.txtProxyPort.LinkControl.Add(ControlFromTo11)
    Me.txtProxyPort.Location = New System.Drawing.Point(638, 100)
    Me.txtProxyPort.MaxLength = 5
    Me.txtProxyPort.Name = "txtProxyPort"
    Me.txtProxyPort.Size = New System.Drawing.Size(49, 23)
    Me.txtProxyPort.TabIndex = 5
    Me.txtProxyPort.Text = "8080"
    '
    'ofdUpLoad
    '
    Me.ofdUpLoad.FilePathAccessKey = "ScAws"
    Me.ofdUpLoad.FilePathLinkControl = Me.txtUpLoadFile
    Me.ofdUpLoad.FilePathSaveDir = "\QuaneMex\SmartCat4\UserSetting"
    Me.ofdUpLoad.MyOpenFileDialog.Filter = "圧縮ファイル(*.zip)|*.zip|すべてのファイル(*.*)|*.*"
    '
    'fbdDownLoad
    '
    Me.fbdDownLoad.FolderPathAccessKey = "AcAws"
    Me.fbdDownLoad.FolderPathLinkControl = Me.txtDownLoadFolder
    Me.fbdDownLoad.FolderPathSaveDir = "\QuaneMex\SmartCat3\UserSetting"
    '
    'ScAws
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 12!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(710, 488)
    Me.Controls.Add(Me.pnlAWS)
    Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
    Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
    InputAreaPanelsSetting1.InputPanel = Me.pnlAWS
    Me.InputAreaPanels.Add(InputAreaPanelsSetting1)
    Me.MaximizeBox = false
    Me.MinimizeBox = false
    Me.Name = "ScAws"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "AWS設定"
    Me.pnlAWS.ResumeLayout(false)
    Me.pnlAWS.PerformLayout
    Me.pnlTani.ResumeLayout(false)
    Me.pnlTani.PerformLayout
    Me.pnlSystemType.ResumeLayout(false)
    Me.pnlSystemType.PerformLayout
    CType(Me.MyErrProvider,System.ComponentModel.ISupportInitialize).EndInit
    Me.ResumeLayout(false)
    Me.PerformLayout

End Sub
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BondC01S
    Inherits SmartCatTools.Forms.FormEx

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BondC01S))
        Me.btnExit = New SmartCatTools.Forms.ButtonEx()
        Me.btnRegist = New SmartCatTools.Forms.ButtonEx()
        Me.fbdPathUserSetting = New SmartCatTools.Forms.FolderBrowserDialogEx()
        Me.txtPathUserSetting = New SmartCatTools.Forms.TextBoxEx()
        Me.pnlSystemSettings = New SmartCatTools.Forms.PanelEx()
        Me.btnPathUserSetting = New SmartCatTools.Forms.ButtonEx()
        Me.LabelEx2 = New SmartCatTools.Forms.LabelEx()
        Me.LabelEx4 = New SmartCatTools.Forms.LabelEx()
        Me.pnlUserSettings = New System.Windows.Forms.Panel()
        Me.LabelEx3 = New SmartCatTools.Forms.LabelEx()
        Me.lblProxyPassword = New SmartCatTools.Forms.LabelEx()
        Me.txtProxyPassword = New SmartCatTools.Forms.TextBoxEx()
        Me.lblProxyUser = New SmartCatTools.Forms.LabelEx()
        Me.txtProxyUser = New SmartCatTools.Forms.TextBoxEx()
        Me.cmbProxy = New SmartCatTools.Forms.ComboBoxEx()
        Me.lblProxy = New SmartCatTools.Forms.LabelEx()
        Me.pnlSystemSettings.SuspendLayout()
        Me.pnlUserSettings.SuspendLayout()
        CType(Me.MyErrProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnExit.IsExitButton = True
        Me.btnExit.Location = New System.Drawing.Point(479, 199)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(149, 52)
        Me.btnExit.TabIndex = 3
        Me.btnExit.Text = "終了"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnRegist
        '
        Me.btnRegist.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRegist.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnRegist.Location = New System.Drawing.Point(319, 199)
        Me.btnRegist.Name = "btnRegist"
        Me.btnRegist.Size = New System.Drawing.Size(149, 52)
        Me.btnRegist.TabIndex = 2
        Me.btnRegist.Text = "更新"
        Me.btnRegist.UseVisualStyleBackColor = True
        '
        'fbdPathUserSetting
        '
        Me.fbdPathUserSetting.FolderPathAccessKey = "PathUserSetting"
        Me.fbdPathUserSetting.FolderPathLinkControl = Me.txtPathUserSetting
        Me.fbdPathUserSetting.FolderPathSaveDir = "\YSmartCat\SmartCatTools\UserSetting"
        Me.fbdPathUserSetting.MyFolderBrowserDialog.Description = "ユーザ設定保存先フォルダを指定してください。"
        '
        'txtPathUserSetting
        '
        Me.txtPathUserSetting.ControlFromToTarget = Nothing
        Me.txtPathUserSetting.ControlSetting.ViewItemName = "ユーザー設定フォルダ"
        Me.txtPathUserSetting.ErrorSetting.IsErrorCheckForReadOnly = True
        Me.txtPathUserSetting.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.txtPathUserSetting.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtPathUserSetting.Location = New System.Drawing.Point(193, 36)
        Me.txtPathUserSetting.Margin = New System.Windows.Forms.Padding(3, 8, 0, 0)
        Me.txtPathUserSetting.MaxLength = 500
        Me.txtPathUserSetting.Name = "txtPathUserSetting"
        Me.txtPathUserSetting.Size = New System.Drawing.Size(384, 23)
        Me.txtPathUserSetting.TabIndex = 2
        Me.txtPathUserSetting.TabStop = False
        Me.txtPathUserSetting.Text = "----+----1----+----@"
        '
        'pnlSystemSettings
        '
        Me.pnlSystemSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSystemSettings.Controls.Add(Me.btnPathUserSetting)
        Me.pnlSystemSettings.Controls.Add(Me.txtPathUserSetting)
        Me.pnlSystemSettings.Controls.Add(Me.LabelEx2)
        Me.pnlSystemSettings.Controls.Add(Me.LabelEx4)
        Me.pnlSystemSettings.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlSystemSettings.Location = New System.Drawing.Point(0, 127)
        Me.pnlSystemSettings.Name = "pnlSystemSettings"
        Me.pnlSystemSettings.Size = New System.Drawing.Size(640, 67)
        Me.pnlSystemSettings.TabIndex = 1
        '
        'btnPathUserSetting
        '
        Me.btnPathUserSetting.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.btnPathUserSetting.Location = New System.Drawing.Point(580, 36)
        Me.btnPathUserSetting.Name = "btnPathUserSetting"
        Me.btnPathUserSetting.Size = New System.Drawing.Size(37, 24)
        Me.btnPathUserSetting.TabIndex = 3
        Me.btnPathUserSetting.Text = "…"
        Me.btnPathUserSetting.UseVisualStyleBackColor = True
        '
        'LabelEx2
        '
        Me.LabelEx2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.LabelEx2.IsDefaultTitleLabel = False
        Me.LabelEx2.IsMustTitleLabel = True
        Me.LabelEx2.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.Adjustable
        Me.LabelEx2.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Title
        Me.LabelEx2.Location = New System.Drawing.Point(16, 36)
        Me.LabelEx2.Name = "LabelEx2"
        Me.LabelEx2.PatternBackColorA = System.Drawing.Color.RoyalBlue
        Me.LabelEx2.PatternBackColorB = System.Drawing.Color.RoyalBlue
        Me.LabelEx2.PatternBackColorC = System.Drawing.Color.RoyalBlue
        Me.LabelEx2.PatternBackColorD = System.Drawing.Color.RoyalBlue
        Me.LabelEx2.PatternBorderColorA = System.Drawing.Color.DarkBlue
        Me.LabelEx2.PatternBorderColorB = System.Drawing.Color.DarkBlue
        Me.LabelEx2.PatternBorderColorC = System.Drawing.Color.DarkBlue
        Me.LabelEx2.PatternBorderColorD = System.Drawing.Color.DarkBlue
        Me.LabelEx2.PatternBorderSizeA = 2.0!
        Me.LabelEx2.PatternBorderSizeB = 2.0!
        Me.LabelEx2.PatternForeColorA = System.Drawing.Color.White
        Me.LabelEx2.Size = New System.Drawing.Size(169, 23)
        Me.LabelEx2.TabIndex = 1
        Me.LabelEx2.Text = "ユーザー設定フォルダ"
        Me.LabelEx2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelEx4
        '
        Me.LabelEx4.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.LabelEx4.IsNamesLabel = True
        Me.LabelEx4.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.Adjustable
        Me.LabelEx4.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Title
        Me.LabelEx4.Location = New System.Drawing.Point(16, 8)
        Me.LabelEx4.Name = "LabelEx4"
        Me.LabelEx4.PatternBackColorA = System.Drawing.Color.RoyalBlue
        Me.LabelEx4.PatternBackColorB = System.Drawing.Color.RoyalBlue
        Me.LabelEx4.PatternBackColorC = System.Drawing.Color.RoyalBlue
        Me.LabelEx4.PatternBackColorD = System.Drawing.Color.RoyalBlue
        Me.LabelEx4.PatternBorderColorA = System.Drawing.Color.DarkBlue
        Me.LabelEx4.PatternBorderColorB = System.Drawing.Color.DarkBlue
        Me.LabelEx4.PatternBorderColorC = System.Drawing.Color.DarkBlue
        Me.LabelEx4.PatternBorderColorD = System.Drawing.Color.DarkBlue
        Me.LabelEx4.PatternBorderSizeA = 2.0!
        Me.LabelEx4.PatternBorderSizeB = 2.0!
        Me.LabelEx4.PatternForeColorA = System.Drawing.Color.White
        Me.LabelEx4.Size = New System.Drawing.Size(609, 24)
        Me.LabelEx4.TabIndex = 0
        Me.LabelEx4.Text = "システム設定"
        Me.LabelEx4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlUserSettings
        '
        Me.pnlUserSettings.Controls.Add(Me.LabelEx3)
        Me.pnlUserSettings.Controls.Add(Me.lblProxyPassword)
        Me.pnlUserSettings.Controls.Add(Me.txtProxyPassword)
        Me.pnlUserSettings.Controls.Add(Me.lblProxyUser)
        Me.pnlUserSettings.Controls.Add(Me.txtProxyUser)
        Me.pnlUserSettings.Controls.Add(Me.cmbProxy)
        Me.pnlUserSettings.Controls.Add(Me.lblProxy)
        Me.pnlUserSettings.Location = New System.Drawing.Point(0, 0)
        Me.pnlUserSettings.Name = "pnlUserSettings"
        Me.pnlUserSettings.Size = New System.Drawing.Size(640, 128)
        Me.pnlUserSettings.TabIndex = 0
        '
        'LabelEx3
        '
        Me.LabelEx3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.LabelEx3.IsNamesLabel = True
        Me.LabelEx3.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.Adjustable
        Me.LabelEx3.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Title
        Me.LabelEx3.Location = New System.Drawing.Point(16, 16)
        Me.LabelEx3.Name = "LabelEx3"
        Me.LabelEx3.PatternBackColorA = System.Drawing.Color.RoyalBlue
        Me.LabelEx3.PatternBackColorB = System.Drawing.Color.RoyalBlue
        Me.LabelEx3.PatternBackColorC = System.Drawing.Color.RoyalBlue
        Me.LabelEx3.PatternBackColorD = System.Drawing.Color.RoyalBlue
        Me.LabelEx3.PatternBorderColorA = System.Drawing.Color.DarkBlue
        Me.LabelEx3.PatternBorderColorB = System.Drawing.Color.DarkBlue
        Me.LabelEx3.PatternBorderColorC = System.Drawing.Color.DarkBlue
        Me.LabelEx3.PatternBorderColorD = System.Drawing.Color.DarkBlue
        Me.LabelEx3.PatternBorderSizeA = 2.0!
        Me.LabelEx3.PatternBorderSizeB = 2.0!
        Me.LabelEx3.PatternForeColorA = System.Drawing.Color.White
        Me.LabelEx3.Size = New System.Drawing.Size(609, 24)
        Me.LabelEx3.TabIndex = 0
        Me.LabelEx3.Text = "プロキシ設定情報"
        Me.LabelEx3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProxyPassword
        '
        Me.lblProxyPassword.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblProxyPassword.IsMustTitleLabel = True
        Me.lblProxyPassword.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.Adjustable
        Me.lblProxyPassword.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Title
        Me.lblProxyPassword.Location = New System.Drawing.Point(16, 99)
        Me.lblProxyPassword.Name = "lblProxyPassword"
        Me.lblProxyPassword.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblProxyPassword.PatternBackColorA = System.Drawing.Color.RoyalBlue
        Me.lblProxyPassword.PatternBackColorB = System.Drawing.Color.RoyalBlue
        Me.lblProxyPassword.PatternBackColorC = System.Drawing.Color.RoyalBlue
        Me.lblProxyPassword.PatternBackColorD = System.Drawing.Color.RoyalBlue
        Me.lblProxyPassword.PatternBorderColorA = System.Drawing.Color.DarkBlue
        Me.lblProxyPassword.PatternBorderColorB = System.Drawing.Color.DarkBlue
        Me.lblProxyPassword.PatternBorderColorC = System.Drawing.Color.DarkBlue
        Me.lblProxyPassword.PatternBorderColorD = System.Drawing.Color.DarkBlue
        Me.lblProxyPassword.PatternBorderSizeA = 2.0!
        Me.lblProxyPassword.PatternBorderSizeB = 2.0!
        Me.lblProxyPassword.PatternForeColorA = System.Drawing.Color.White
        Me.lblProxyPassword.Size = New System.Drawing.Size(169, 23)
        Me.lblProxyPassword.TabIndex = 5
        Me.lblProxyPassword.Text = "プロキシ認証パスワード"
        Me.lblProxyPassword.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtProxyPassword
        '
        Me.txtProxyPassword.ControlFromToTarget = Nothing
        Me.txtProxyPassword.ControlSetting.ViewItemName = "プロキシ認証パスワード"
        Me.txtProxyPassword.ErrorCheckType = DravaLia.Forms.TextBoxExBase.ErrorCheckTypeList.Alphanumeric
        Me.txtProxyPassword.ErrorSetting.IsErrorCheckForHide = True
        Me.txtProxyPassword.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.txtProxyPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtProxyPassword.Location = New System.Drawing.Point(193, 99)
        Me.txtProxyPassword.Margin = New System.Windows.Forms.Padding(3, 8, 0, 0)
        Me.txtProxyPassword.MaxLength = 20
        Me.txtProxyPassword.Name = "txtProxyPassword"
        Me.txtProxyPassword.Size = New System.Drawing.Size(424, 23)
        Me.txtProxyPassword.TabIndex = 6
        Me.txtProxyPassword.Text = "password"
        '
        'lblProxyUser
        '
        Me.lblProxyUser.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblProxyUser.IsMustTitleLabel = True
        Me.lblProxyUser.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.Adjustable
        Me.lblProxyUser.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Title
        Me.lblProxyUser.Location = New System.Drawing.Point(16, 72)
        Me.lblProxyUser.Name = "lblProxyUser"
        Me.lblProxyUser.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblProxyUser.PatternBackColorA = System.Drawing.Color.RoyalBlue
        Me.lblProxyUser.PatternBackColorB = System.Drawing.Color.RoyalBlue
        Me.lblProxyUser.PatternBackColorC = System.Drawing.Color.RoyalBlue
        Me.lblProxyUser.PatternBackColorD = System.Drawing.Color.RoyalBlue
        Me.lblProxyUser.PatternBorderColorA = System.Drawing.Color.DarkBlue
        Me.lblProxyUser.PatternBorderColorB = System.Drawing.Color.DarkBlue
        Me.lblProxyUser.PatternBorderColorC = System.Drawing.Color.DarkBlue
        Me.lblProxyUser.PatternBorderColorD = System.Drawing.Color.DarkBlue
        Me.lblProxyUser.PatternBorderSizeA = 2.0!
        Me.lblProxyUser.PatternBorderSizeB = 2.0!
        Me.lblProxyUser.PatternForeColorA = System.Drawing.Color.White
        Me.lblProxyUser.Size = New System.Drawing.Size(169, 23)
        Me.lblProxyUser.TabIndex = 3
        Me.lblProxyUser.Text = "プロキシ認証ユーザ名"
        Me.lblProxyUser.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtProxyUser
        '
        Me.txtProxyUser.ControlFromToTarget = Nothing
        Me.txtProxyUser.ControlSetting.ViewItemName = "プロキシ認証ユーザ名"
        Me.txtProxyUser.ErrorCheckType = DravaLia.Forms.TextBoxExBase.ErrorCheckTypeList.Alphanumeric
        Me.txtProxyUser.ErrorSetting.IsErrorCheckForHide = True
        Me.txtProxyUser.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.txtProxyUser.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtProxyUser.Location = New System.Drawing.Point(193, 72)
        Me.txtProxyUser.Margin = New System.Windows.Forms.Padding(3, 8, 0, 0)
        Me.txtProxyUser.MaxLength = 40
        Me.txtProxyUser.Name = "txtProxyUser"
        Me.txtProxyUser.Size = New System.Drawing.Size(424, 23)
        Me.txtProxyUser.TabIndex = 4
        Me.txtProxyUser.Text = "----+----1----+----@"
        '
        'cmbProxy
        '
        Me.cmbProxy.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbProxy.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbProxy.ControlSetting.ViewItemName = "プロキシ認証"
        Me.cmbProxy.DisplayMember = "Naiyo2Char"
        Me.cmbProxy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProxy.DropDownWidth = 250
        Me.cmbProxy.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.cmbProxy.FormattingEnabled = True
        Me.cmbProxy.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cmbProxy.IsMultiColumn = True
        Me.cmbProxy.Location = New System.Drawing.Point(193, 44)
        Me.cmbProxy.Margin = New System.Windows.Forms.Padding(3, 8, 0, 0)
        Me.cmbProxy.MaxLength = 100
        Me.cmbProxy.MustInputType = DravaLia.Forms.ComboBoxExBase.MustInputTypeList.Must
        Me.cmbProxy.Name = "cmbProxy"
        Me.cmbProxy.Size = New System.Drawing.Size(319, 24)
        Me.cmbProxy.TabIndex = 2
        Me.cmbProxy.ValueMember = "Naiyo1Char"
        '
        'lblProxy
        '
        Me.lblProxy.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblProxy.IsDefaultTitleLabel = False
        Me.lblProxy.IsMustTitleLabel = True
        Me.lblProxy.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.Adjustable
        Me.lblProxy.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Title
        Me.lblProxy.Location = New System.Drawing.Point(16, 44)
        Me.lblProxy.Name = "lblProxy"
        Me.lblProxy.PatternBackColorA = System.Drawing.Color.RoyalBlue
        Me.lblProxy.PatternBackColorB = System.Drawing.Color.RoyalBlue
        Me.lblProxy.PatternBackColorC = System.Drawing.Color.RoyalBlue
        Me.lblProxy.PatternBackColorD = System.Drawing.Color.RoyalBlue
        Me.lblProxy.PatternBorderColorA = System.Drawing.Color.DarkBlue
        Me.lblProxy.PatternBorderColorB = System.Drawing.Color.DarkBlue
        Me.lblProxy.PatternBorderColorC = System.Drawing.Color.DarkBlue
        Me.lblProxy.PatternBorderColorD = System.Drawing.Color.DarkBlue
        Me.lblProxy.PatternBorderSizeA = 2.0!
        Me.lblProxy.PatternBorderSizeB = 2.0!
        Me.lblProxy.PatternForeColorA = System.Drawing.Color.White
        Me.lblProxy.Size = New System.Drawing.Size(169, 23)
        Me.lblProxy.TabIndex = 1
        Me.lblProxy.Text = "プロキシ認証"
        Me.lblProxy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BondC01S
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 263)
        Me.Controls.Add(Me.pnlSystemSettings)
        Me.Controls.Add(Me.btnRegist)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.pnlUserSettings)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BondC01S"
        Me.ShowInTaskbar = False
        Me.Text = "[設定]お知らせ通知 for スマートCat"
        Me.pnlSystemSettings.ResumeLayout(False)
        Me.pnlSystemSettings.PerformLayout()
        Me.pnlUserSettings.ResumeLayout(False)
        Me.pnlUserSettings.PerformLayout()
        CType(Me.MyErrProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnExit As Forms.ButtonEx
    Friend WithEvents btnRegist As Forms.ButtonEx
    Friend WithEvents fbdPathUserSetting As Forms.FolderBrowserDialogEx
    Friend WithEvents pnlSystemSettings As Forms.PanelEx
    Friend WithEvents btnPathUserSetting As Forms.ButtonEx
    Friend WithEvents txtPathUserSetting As Forms.TextBoxEx
    Friend WithEvents LabelEx2 As Forms.LabelEx
    Friend WithEvents LabelEx4 As Forms.LabelEx
    Friend WithEvents pnlUserSettings As Panel
    Friend WithEvents LabelEx3 As Forms.LabelEx
    Friend WithEvents lblProxyPassword As Forms.LabelEx
    Friend WithEvents txtProxyPassword As Forms.TextBoxEx
    Friend WithEvents lblProxyUser As Forms.LabelEx
    Friend WithEvents txtProxyUser As Forms.TextBoxEx
    Friend WithEvents cmbProxy As Forms.ComboBoxEx
    Friend WithEvents lblProxy As Forms.LabelEx
End Class

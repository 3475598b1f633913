<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Bond740S
    Inherits SmartCatTools.Forms.FormEx

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Bond740S))
        Me.lblProxy = New SmartCatTools.Forms.LabelEx()
        Me.cmbProxy = New SmartCatTools.Forms.ComboBoxEx()
        Me.lblProxyUser = New SmartCatTools.Forms.LabelEx()
        Me.txtProxyUser = New SmartCatTools.Forms.TextBoxEx()
        Me.lblProxyPassword = New SmartCatTools.Forms.LabelEx()
        Me.txtProxyPassword = New SmartCatTools.Forms.TextBoxEx()
        Me.pnlSystemSettings = New SmartCatTools.Forms.PanelEx()
        Me.lblScApath = New SmartCatTools.Forms.LabelEx()
        Me.txtScApath = New SmartCatTools.Forms.TextBoxEx()
        Me.lblScDpath = New SmartCatTools.Forms.LabelEx()
        Me.txtScDpath = New SmartCatTools.Forms.TextBoxEx()
        Me.lblInfo = New SmartCatTools.Forms.LabelEx()
        Me.btnRegist = New SmartCatTools.Forms.ButtonEx()
        Me.btnExit = New SmartCatTools.Forms.ButtonEx()
        Me.pnlSystemSettings.SuspendLayout()
        CType(Me.MyErrProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblProxy
        '
        Me.lblProxy.Location = New System.Drawing.Point(12, 15)
        Me.lblProxy.Name = "lblProxy"
        Me.lblProxy.Size = New System.Drawing.Size(120, 20)
        Me.lblProxy.Text = "プロキシ設定"
        '
        'cmbProxy
        '
        Me.cmbProxy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProxy.Location = New System.Drawing.Point(140, 12)
        Me.cmbProxy.Name = "cmbProxy"
        Me.cmbProxy.Size = New System.Drawing.Size(360, 20)
        Me.cmbProxy.TabIndex = 0
        '
        'lblProxyUser
        '
        Me.lblProxyUser.Location = New System.Drawing.Point(12, 43)
        Me.lblProxyUser.Name = "lblProxyUser"
        Me.lblProxyUser.Size = New System.Drawing.Size(120, 20)
        Me.lblProxyUser.Text = "ユーザー名"
        '
        'txtProxyUser
        '
        Me.txtProxyUser.ControlSetting.ViewItemName = "ユーザー名"
        Me.txtProxyUser.Location = New System.Drawing.Point(140, 40)
        Me.txtProxyUser.MaxLength = 100
        Me.txtProxyUser.Name = "txtProxyUser"
        Me.txtProxyUser.Size = New System.Drawing.Size(360, 19)
        Me.txtProxyUser.TabIndex = 1
        '
        'lblProxyPassword
        '
        Me.lblProxyPassword.Location = New System.Drawing.Point(12, 71)
        Me.lblProxyPassword.Name = "lblProxyPassword"
        Me.lblProxyPassword.Size = New System.Drawing.Size(120, 20)
        Me.lblProxyPassword.Text = "パスワード"
        '
        'txtProxyPassword
        '
        Me.txtProxyPassword.ControlSetting.ViewItemName = "パスワード"
        Me.txtProxyPassword.Location = New System.Drawing.Point(140, 68)
        Me.txtProxyPassword.MaxLength = 100
        Me.txtProxyPassword.Name = "txtProxyPassword"
        Me.txtProxyPassword.Size = New System.Drawing.Size(360, 19)
        Me.txtProxyPassword.TabIndex = 2
        Me.txtProxyPassword.UseSystemPasswordChar = True
        '
        'pnlSystemSettings
        '
        Me.pnlSystemSettings.Controls.Add(Me.lblScApath)
        Me.pnlSystemSettings.Controls.Add(Me.txtScApath)
        Me.pnlSystemSettings.Controls.Add(Me.lblScDpath)
        Me.pnlSystemSettings.Controls.Add(Me.txtScDpath)
        Me.pnlSystemSettings.Location = New System.Drawing.Point(0, 96)
        Me.pnlSystemSettings.Name = "pnlSystemSettings"
        Me.pnlSystemSettings.Size = New System.Drawing.Size(520, 60)
        Me.pnlSystemSettings.TabIndex = 3
        '
        'lblScApath
        '
        Me.lblScApath.Location = New System.Drawing.Point(12, 5)
        Me.lblScApath.Name = "lblScApath"
        Me.lblScApath.Size = New System.Drawing.Size(120, 20)
        Me.lblScApath.Text = "アプリケーション"
        '
        'txtScApath
        '
        Me.txtScApath.ControlSetting.ViewItemName = "スマートCatアプリケーションフォルダ"
        Me.txtScApath.IsMustInput = True
        Me.txtScApath.Location = New System.Drawing.Point(140, 2)
        Me.txtScApath.MaxLength = 260
        Me.txtScApath.Name = "txtScApath"
        Me.txtScApath.Size = New System.Drawing.Size(360, 19)
        Me.txtScApath.TabIndex = 0
        '
        'lblScDpath
        '
        Me.lblScDpath.Location = New System.Drawing.Point(12, 33)
        Me.lblScDpath.Name = "lblScDpath"
        Me.lblScDpath.Size = New System.Drawing.Size(120, 20)
        Me.lblScDpath.Text = "ユーザー設定"
        '
        'txtScDpath
        '
        Me.txtScDpath.ControlSetting.ViewItemName = "スマートCatユーザー設定フォルダ"
        Me.txtScDpath.IsMustInput = True
        Me.txtScDpath.Location = New System.Drawing.Point(140, 30)
        Me.txtScDpath.MaxLength = 260
        Me.txtScDpath.Name = "txtScDpath"
        Me.txtScDpath.Size = New System.Drawing.Size(360, 19)
        Me.txtScDpath.TabIndex = 1
        '
        'lblInfo
        '
        Me.lblInfo.Location = New System.Drawing.Point(12, 160)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(280, 36)
        '
        'btnRegist
        '
        Me.btnRegist.Location = New System.Drawing.Point(300, 162)
        Me.btnRegist.Name = "btnRegist"
        Me.btnRegist.Size = New System.Drawing.Size(100, 34)
        Me.btnRegist.TabIndex = 4
        Me.btnRegist.Text = "登録"
        Me.btnRegist.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(408, 162)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(100, 34)
        Me.btnExit.TabIndex = 5
        Me.btnExit.Text = "閉じる"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'Bond740S
        '
        Me.ClientSize = New System.Drawing.Size(520, 206)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnRegist)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.pnlSystemSettings)
        Me.Controls.Add(Me.txtProxyPassword)
        Me.Controls.Add(Me.lblProxyPassword)
        Me.Controls.Add(Me.txtProxyUser)
        Me.Controls.Add(Me.lblProxyUser)
        Me.Controls.Add(Me.cmbProxy)
        Me.Controls.Add(Me.lblProxy)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Bond740S"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "設定"
        Me.pnlSystemSettings.ResumeLayout(False)
        Me.pnlSystemSettings.PerformLayout()
        CType(Me.MyErrProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblProxy As Forms.LabelEx
    Friend WithEvents cmbProxy As Forms.ComboBoxEx
    Friend WithEvents lblProxyUser As Forms.LabelEx
    Friend WithEvents txtProxyUser As Forms.TextBoxEx
    Friend WithEvents lblProxyPassword As Forms.LabelEx
    Friend WithEvents txtProxyPassword As Forms.TextBoxEx
    Friend WithEvents pnlSystemSettings As Forms.PanelEx
    Friend WithEvents lblScApath As Forms.LabelEx
    Friend WithEvents txtScApath As Forms.TextBoxEx
    Friend WithEvents lblScDpath As Forms.LabelEx
    Friend WithEvents txtScDpath As Forms.TextBoxEx
    Friend WithEvents lblInfo As Forms.LabelEx
    Friend WithEvents btnRegist As Forms.ButtonEx
    Friend WithEvents btnExit As Forms.ButtonEx
End Class

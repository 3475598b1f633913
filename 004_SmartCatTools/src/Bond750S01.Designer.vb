<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Bond750S01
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Bond750S01))
        Me.fbdPathUserSetting = New SmartCatTools.Forms.FolderBrowserDialogEx()
        Me.pnlBody = New System.Windows.Forms.Panel()
        Me.txtNaiyo = New SmartCatTools.Forms.TextBoxEx()
        Me.btnExit = New SmartCatTools.Forms.ButtonEx()
        Me.pnlBody.SuspendLayout()
        CType(Me.MyErrProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fbdPathUserSetting
        '
        Me.fbdPathUserSetting.FolderPathAccessKey = "PathUserSetting"
        Me.fbdPathUserSetting.FolderPathSaveDir = "\YSmartCat\SmartCatTools\UserSetting"
        Me.fbdPathUserSetting.MyFolderBrowserDialog.Description = "ユーザ設定保存先フォルダを指定してください。"
        '
        'pnlBody
        '
        Me.pnlBody.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlBody.Controls.Add(Me.txtNaiyo)
        Me.pnlBody.Location = New System.Drawing.Point(0, 0)
        Me.pnlBody.Name = "pnlBody"
        Me.pnlBody.Size = New System.Drawing.Size(613, 323)
        Me.pnlBody.TabIndex = 0
        '
        'txtNaiyo
        '
        Me.txtNaiyo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtNaiyo.BackColor = System.Drawing.Color.White
        Me.txtNaiyo.ControlFromToTarget = Nothing
        Me.txtNaiyo.ControlSetting.ViewItemName = "プロキシ認証ユーザ名"
        Me.txtNaiyo.ErrorSetting.IsErrorCheckForHide = True
        Me.txtNaiyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!)
        Me.txtNaiyo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNaiyo.Location = New System.Drawing.Point(12, 12)
        Me.txtNaiyo.Margin = New System.Windows.Forms.Padding(3, 8, 0, 0)
        Me.txtNaiyo.Multiline = True
        Me.txtNaiyo.Name = "txtNaiyo"
        Me.txtNaiyo.ReadOnly = True
        Me.txtNaiyo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNaiyo.Size = New System.Drawing.Size(592, 299)
        Me.txtNaiyo.TabIndex = 4
        Me.txtNaiyo.Text = resources.GetString("txtNaiyo.Text")
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnExit.Location = New System.Drawing.Point(529, 276)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(72, 36)
        Me.btnExit.TabIndex = 3
        Me.btnExit.Text = "閉じる"
        Me.btnExit.UseVisualStyleBackColor = True
        Me.btnExit.Visible = False
        '
        'Bond750S01
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(613, 319)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.pnlBody)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Bond750S01"
        Me.Text = "[詳細]お知らせ通知 for スマートCat"
        Me.pnlBody.ResumeLayout(False)
        Me.pnlBody.PerformLayout()
        CType(Me.MyErrProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnRegist As Forms.ButtonEx
    Friend WithEvents fbdPathUserSetting As Forms.FolderBrowserDialogEx
    Friend WithEvents pnlBody As Panel
    Friend WithEvents txtNaiyo As Forms.TextBoxEx
    Friend WithEvents btnExit As Forms.ButtonEx
End Class

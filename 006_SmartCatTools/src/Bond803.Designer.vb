<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Bond803
    Inherits SmartCatTools.FormExMain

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
        Dim InputAreaPanelsSetting1 As DravaLia.Forms.InputAreaPanelsSetting = New DravaLia.Forms.InputAreaPanelsSetting()
        Me.pnlBody = New SmartCatTools.Forms.PanelEx()
        Me.lblRestoreInfo = New SmartCatTools.Forms.LabelEx()
        Me.LabelEx3 = New SmartCatTools.Forms.LabelEx()
        Me.txtExport = New SmartCatTools.Forms.TextBoxEx()
        Me.btnFolder = New SmartCatTools.Forms.ButtonEx()
        Me.lblB2Online = New SmartCatTools.Forms.LabelEx()
        Me.pnlB2Online = New SmartCatTools.Forms.PanelEx()
        Me.rdoProcTypeGather = New SmartCatTools.Forms.RadioButtonEx()
        Me.rdoProcTypeBackup = New SmartCatTools.Forms.RadioButtonEx()
        Me.rdoProcTypeRestore = New SmartCatTools.Forms.RadioButtonEx()
        Me.fbdDump = New SmartCatTools.Forms.FolderBrowserDialogEx()
        Me.LabelEx6 = New SmartCatTools.Forms.LabelEx()
        Me.LabelEx5 = New SmartCatTools.Forms.LabelEx()
        Me.LabelEx1 = New SmartCatTools.Forms.LabelEx()
        Me.LabelEx10 = New SmartCatTools.Forms.LabelEx()
        Me.LabelEx9 = New SmartCatTools.Forms.LabelEx()
        Me.LabelEx8 = New SmartCatTools.Forms.LabelEx()
        Me.pnlButtons.SuspendLayout()
        Me.pnlInfo.SuspendLayout()
        Me.pnlBody.SuspendLayout()
        Me.pnlB2Online.SuspendLayout()
        CType(Me.MyErrProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlButtons
        '
        Me.pnlButtons.Location = New System.Drawing.Point(7, 601)
        Me.pnlButtons.Size = New System.Drawing.Size(1001, 64)
        Me.pnlButtons.TabIndex = 1
        '
        'btnFnc21
        '
        Me.btnFnc21.Location = New System.Drawing.Point(915, 24)
        '
        'lblFnc21
        '
        Me.lblFnc21.Location = New System.Drawing.Point(916, 6)
        '
        'btnFnc02
        '
        Me.btnFnc02.Location = New System.Drawing.Point(86, 24)
        '
        'lblFnc02
        '
        Me.lblFnc02.Location = New System.Drawing.Point(87, 6)
        '
        'btnFnc03
        '
        Me.btnFnc03.Location = New System.Drawing.Point(160, 24)
        '
        'lblFnc03
        '
        Me.lblFnc03.Location = New System.Drawing.Point(161, 6)
        '
        'btnFnc05
        '
        Me.btnFnc05.Location = New System.Drawing.Point(313, 24)
        '
        'lblFnc05
        '
        Me.lblFnc05.Location = New System.Drawing.Point(314, 6)
        '
        'btnFnc04
        '
        Me.btnFnc04.Location = New System.Drawing.Point(234, 24)
        '
        'lblFnc04
        '
        Me.lblFnc04.Location = New System.Drawing.Point(235, 6)
        '
        'btnFnc01
        '
        Me.btnFnc01.Enabled = True
        Me.btnFnc01.Location = New System.Drawing.Point(12, 24)
        Me.btnFnc01.ShowWaitWindow = DravaLia.Forms.ButtonExBase.ShowWaitWindowList.True
        Me.btnFnc01.Text = "実行"
        '
        'lblFnc01
        '
        Me.lblFnc01.Enabled = True
        Me.lblFnc01.Location = New System.Drawing.Point(13, 6)
        '
        'btnFnc06
        '
        Me.btnFnc06.Location = New System.Drawing.Point(387, 24)
        '
        'lblFnc06
        '
        Me.lblFnc06.Location = New System.Drawing.Point(388, 6)
        '
        'btnFnc10
        '
        Me.btnFnc10.Location = New System.Drawing.Point(688, 24)
        '
        'lblFnc10
        '
        Me.lblFnc10.Location = New System.Drawing.Point(689, 6)
        '
        'btnFnc08
        '
        Me.btnFnc08.Location = New System.Drawing.Point(535, 24)
        '
        'lblFnc08
        '
        Me.lblFnc08.Location = New System.Drawing.Point(536, 6)
        '
        'btnFnc07
        '
        Me.btnFnc07.Location = New System.Drawing.Point(461, 24)
        '
        'lblFnc07
        '
        Me.lblFnc07.Location = New System.Drawing.Point(462, 6)
        '
        'btnFnc11
        '
        Me.btnFnc11.Location = New System.Drawing.Point(762, 24)
        '
        'lblFnc11
        '
        Me.lblFnc11.Location = New System.Drawing.Point(763, 6)
        '
        'btnFnc09
        '
        Me.btnFnc09.Location = New System.Drawing.Point(614, 24)
        '
        'lblFnc09
        '
        Me.lblFnc09.Location = New System.Drawing.Point(615, 6)
        '
        'btnFnc12
        '
        Me.btnFnc12.Location = New System.Drawing.Point(836, 24)
        '
        'lblFnc12
        '
        Me.lblFnc12.Location = New System.Drawing.Point(837, 6)
        '
        'lblFootInfo22
        '
        Me.lblFootInfo22.Location = New System.Drawing.Point(11, 539)
        '
        'lblFootInfo11
        '
        Me.lblFootInfo11.Location = New System.Drawing.Point(10, 517)
        '
        'lblOpeInfoRect99
        '
        Me.lblOpeInfoRect99.Size = New System.Drawing.Size(185, 587)
        '
        'lblOpeInfo99
        '
        Me.lblOpeInfo99.Size = New System.Drawing.Size(173, 25)
        '
        'pnlInfo
        '
        Me.pnlInfo.Controls.Add(Me.LabelEx6)
        Me.pnlInfo.Controls.Add(Me.LabelEx5)
        Me.pnlInfo.Controls.Add(Me.LabelEx1)
        Me.pnlInfo.Controls.Add(Me.LabelEx10)
        Me.pnlInfo.Controls.Add(Me.LabelEx9)
        Me.pnlInfo.Controls.Add(Me.LabelEx8)
        Me.pnlInfo.Location = New System.Drawing.Point(818, 3)
        Me.pnlInfo.Size = New System.Drawing.Size(194, 593)
        Me.pnlInfo.Controls.SetChildIndex(Me.lblSearchInfo2, 0)
        Me.pnlInfo.Controls.SetChildIndex(Me.lblSearchInfo1, 0)
        Me.pnlInfo.Controls.SetChildIndex(Me.lblOpeInfoRect99, 0)
        Me.pnlInfo.Controls.SetChildIndex(Me.lblFootInfo22, 0)
        Me.pnlInfo.Controls.SetChildIndex(Me.lblFootInfo11, 0)
        Me.pnlInfo.Controls.SetChildIndex(Me.lblOpeInfo99, 0)
        Me.pnlInfo.Controls.SetChildIndex(Me.LabelEx8, 0)
        Me.pnlInfo.Controls.SetChildIndex(Me.LabelEx9, 0)
        Me.pnlInfo.Controls.SetChildIndex(Me.LabelEx10, 0)
        Me.pnlInfo.Controls.SetChildIndex(Me.LabelEx1, 0)
        Me.pnlInfo.Controls.SetChildIndex(Me.LabelEx5, 0)
        Me.pnlInfo.Controls.SetChildIndex(Me.LabelEx6, 0)
        '
        'lblSearchInfo1
        '
        Me.lblSearchInfo1.Location = New System.Drawing.Point(10, 461)
        '
        'lblSearchInfo2
        '
        Me.lblSearchInfo2.Location = New System.Drawing.Point(11, 483)
        '
        'pnlBody
        '
        Me.pnlBody.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlBody.BorderStyleEx = DravaLia.Forms.PanelExBase.BorderStyleList.Line
        Me.pnlBody.Controls.Add(Me.lblRestoreInfo)
        Me.pnlBody.Controls.Add(Me.LabelEx3)
        Me.pnlBody.Controls.Add(Me.txtExport)
        Me.pnlBody.Controls.Add(Me.btnFolder)
        Me.pnlBody.Controls.Add(Me.lblB2Online)
        Me.pnlBody.Controls.Add(Me.pnlB2Online)
        Me.pnlBody.Location = New System.Drawing.Point(7, 9)
        Me.pnlBody.Name = "pnlBody"
        Me.pnlBody.Size = New System.Drawing.Size(809, 587)
        Me.pnlBody.TabIndex = 0
        '
        'lblRestoreInfo
        '
        Me.lblRestoreInfo.AutoSize = True
        Me.lblRestoreInfo.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblRestoreInfo.ForeColor = System.Drawing.Color.Red
        Me.lblRestoreInfo.IsDefaultTitleLabel = False
        Me.lblRestoreInfo.Location = New System.Drawing.Point(53, 87)
        Me.lblRestoreInfo.Name = "lblRestoreInfo"
        Me.lblRestoreInfo.Size = New System.Drawing.Size(654, 16)
        Me.lblRestoreInfo.TabIndex = 176
        Me.lblRestoreInfo.Text = "復元ファイルの設定がB2オンラインの場合、設定されている送り状番号枠はすべて削除されます。"
        '
        'LabelEx3
        '
        Me.LabelEx3.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelEx3.IsDefaultTitleLabel = False
        Me.LabelEx3.IsMustTitleLabel = True
        Me.LabelEx3.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.PatternB
        Me.LabelEx3.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.NoBack
        Me.LabelEx3.Location = New System.Drawing.Point(8, 41)
        Me.LabelEx3.Name = "LabelEx3"
        Me.LabelEx3.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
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
        Me.LabelEx3.Size = New System.Drawing.Size(170, 23)
        Me.LabelEx3.TabIndex = 175
        Me.LabelEx3.Text = "作業ファイル"
        Me.LabelEx3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtExport
        '
        Me.txtExport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtExport.ControlSetting.ViewItemName = "作業ファイル"
        Me.txtExport.ErrorCheckType = DravaLia.Forms.TextBoxExBase.ErrorCheckTypeList.Forbidden_Load
        Me.txtExport.ErrorSetting.IsErrorCheckForReadOnly = True
        Me.txtExport.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtExport.IsMustInput = True
        Me.txtExport.Location = New System.Drawing.Point(183, 41)
        Me.txtExport.Margin = New System.Windows.Forms.Padding(3, 8, 0, 0)
        Me.txtExport.MaxLength = 500
        Me.txtExport.Name = "txtExport"
        Me.txtExport.ReadOnly = True
        Me.txtExport.Size = New System.Drawing.Size(551, 23)
        Me.txtExport.TabIndex = 173
        Me.txtExport.Text = "C:\Sample\バックアップファイル.dmp"
        '
        'btnFolder
        '
        Me.btnFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFolder.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnFolder.Location = New System.Drawing.Point(739, 41)
        Me.btnFolder.Margin = New System.Windows.Forms.Padding(3, 8, 0, 0)
        Me.btnFolder.Name = "btnFolder"
        Me.btnFolder.Size = New System.Drawing.Size(60, 23)
        Me.btnFolder.TabIndex = 174
        Me.btnFolder.TabStop = False
        Me.btnFolder.Text = "変更"
        Me.btnFolder.UseVisualStyleBackColor = True
        '
        'lblB2Online
        '
        Me.lblB2Online.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblB2Online.IsDefaultTitleLabel = False
        Me.lblB2Online.IsMustTitleLabel = True
        Me.lblB2Online.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.PatternB
        Me.lblB2Online.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.NoBack
        Me.lblB2Online.Location = New System.Drawing.Point(8, 8)
        Me.lblB2Online.Name = "lblB2Online"
        Me.lblB2Online.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblB2Online.PatternBackColorA = System.Drawing.Color.RoyalBlue
        Me.lblB2Online.PatternBackColorB = System.Drawing.Color.RoyalBlue
        Me.lblB2Online.PatternBackColorC = System.Drawing.Color.RoyalBlue
        Me.lblB2Online.PatternBackColorD = System.Drawing.Color.RoyalBlue
        Me.lblB2Online.PatternBorderColorA = System.Drawing.Color.DarkBlue
        Me.lblB2Online.PatternBorderColorB = System.Drawing.Color.DarkBlue
        Me.lblB2Online.PatternBorderColorC = System.Drawing.Color.DarkBlue
        Me.lblB2Online.PatternBorderColorD = System.Drawing.Color.DarkBlue
        Me.lblB2Online.PatternBorderSizeA = 2.0!
        Me.lblB2Online.PatternBorderSizeB = 2.0!
        Me.lblB2Online.PatternForeColorA = System.Drawing.Color.White
        Me.lblB2Online.Size = New System.Drawing.Size(172, 23)
        Me.lblB2Online.TabIndex = 88
        Me.lblB2Online.Text = "処理種別"
        Me.lblB2Online.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlB2Online
        '
        Me.pnlB2Online.Controls.Add(Me.rdoProcTypeGather)
        Me.pnlB2Online.Controls.Add(Me.rdoProcTypeBackup)
        Me.pnlB2Online.Controls.Add(Me.rdoProcTypeRestore)
        Me.pnlB2Online.Location = New System.Drawing.Point(185, 5)
        Me.pnlB2Online.Name = "pnlB2Online"
        Me.pnlB2Online.Size = New System.Drawing.Size(420, 30)
        Me.pnlB2Online.TabIndex = 87
        '
        'rdoProcTypeGather
        '
        Me.rdoProcTypeGather.AutoSize = True
        Me.rdoProcTypeGather.ControlSetting.ViewItemName = "B2サーバ"
        Me.rdoProcTypeGather.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoProcTypeGather.IsControlClear = True
        Me.rdoProcTypeGather.Location = New System.Drawing.Point(225, 5)
        Me.rdoProcTypeGather.Name = "rdoProcTypeGather"
        Me.rdoProcTypeGather.Size = New System.Drawing.Size(159, 20)
        Me.rdoProcTypeGather.TabIndex = 89
        Me.rdoProcTypeGather.Text = "検索処理の最適化"
        Me.rdoProcTypeGather.UseVisualStyleBackColor = True
        '
        'rdoProcTypeBackup
        '
        Me.rdoProcTypeBackup.AutoSize = True
        Me.rdoProcTypeBackup.Checked = True
        Me.rdoProcTypeBackup.ClearValue = True
        Me.rdoProcTypeBackup.ControlSetting.ViewItemName = "B2サーバ"
        Me.rdoProcTypeBackup.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoProcTypeBackup.IsControlClear = True
        Me.rdoProcTypeBackup.Location = New System.Drawing.Point(4, 5)
        Me.rdoProcTypeBackup.Name = "rdoProcTypeBackup"
        Me.rdoProcTypeBackup.Size = New System.Drawing.Size(99, 20)
        Me.rdoProcTypeBackup.TabIndex = 87
        Me.rdoProcTypeBackup.TabStop = True
        Me.rdoProcTypeBackup.Text = "バックアップ"
        Me.rdoProcTypeBackup.UseVisualStyleBackColor = True
        '
        'rdoProcTypeRestore
        '
        Me.rdoProcTypeRestore.AutoSize = True
        Me.rdoProcTypeRestore.ControlSetting.ViewItemName = "B2サーバ"
        Me.rdoProcTypeRestore.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoProcTypeRestore.IsControlClear = True
        Me.rdoProcTypeRestore.Location = New System.Drawing.Point(138, 5)
        Me.rdoProcTypeRestore.Name = "rdoProcTypeRestore"
        Me.rdoProcTypeRestore.Size = New System.Drawing.Size(60, 20)
        Me.rdoProcTypeRestore.TabIndex = 88
        Me.rdoProcTypeRestore.Text = "復元"
        Me.rdoProcTypeRestore.UseVisualStyleBackColor = True
        '
        'fbdDump
        '
        Me.fbdDump.FolderPathAccessKey = "Bond803"
        Me.fbdDump.FolderPathLinkControl = Me.txtExport
        Me.fbdDump.FolderPathSaveDir = "\GaldenexSystem\SmartCat2\UserSetting"
        Me.fbdDump.MyFolderBrowserDialog.Description = "バックアップデータ(DUMP)の保存先を選択してください"
        '
        'LabelEx6
        '
        Me.LabelEx6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelEx6.BackColor = System.Drawing.Color.Transparent
        Me.LabelEx6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelEx6.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LabelEx6.IsDefaultTitleLabel = False
        Me.LabelEx6.Location = New System.Drawing.Point(10, 190)
        Me.LabelEx6.Name = "LabelEx6"
        Me.LabelEx6.Size = New System.Drawing.Size(20, 51)
        Me.LabelEx6.TabIndex = 106
        Me.LabelEx6.Text = "③"
        '
        'LabelEx5
        '
        Me.LabelEx5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelEx5.BackColor = System.Drawing.Color.Transparent
        Me.LabelEx5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelEx5.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LabelEx5.IsDefaultTitleLabel = False
        Me.LabelEx5.Location = New System.Drawing.Point(10, 79)
        Me.LabelEx5.Name = "LabelEx5"
        Me.LabelEx5.Size = New System.Drawing.Size(20, 51)
        Me.LabelEx5.TabIndex = 105
        Me.LabelEx5.Text = "②"
        '
        'LabelEx1
        '
        Me.LabelEx1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelEx1.BackColor = System.Drawing.Color.Transparent
        Me.LabelEx1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelEx1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LabelEx1.IsDefaultTitleLabel = False
        Me.LabelEx1.Location = New System.Drawing.Point(10, 30)
        Me.LabelEx1.Name = "LabelEx1"
        Me.LabelEx1.Size = New System.Drawing.Size(20, 51)
        Me.LabelEx1.TabIndex = 104
        Me.LabelEx1.Text = "①"
        '
        'LabelEx10
        '
        Me.LabelEx10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelEx10.BackColor = System.Drawing.Color.Transparent
        Me.LabelEx10.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelEx10.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LabelEx10.IsDefaultTitleLabel = False
        Me.LabelEx10.Location = New System.Drawing.Point(30, 190)
        Me.LabelEx10.Name = "LabelEx10"
        Me.LabelEx10.Size = New System.Drawing.Size(155, 51)
        Me.LabelEx10.TabIndex = 103
        Me.LabelEx10.Text = "「実行」ボタンをクリックしてください。"
        '
        'LabelEx9
        '
        Me.LabelEx9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelEx9.BackColor = System.Drawing.Color.Transparent
        Me.LabelEx9.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelEx9.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LabelEx9.IsDefaultTitleLabel = False
        Me.LabelEx9.Location = New System.Drawing.Point(30, 79)
        Me.LabelEx9.Name = "LabelEx9"
        Me.LabelEx9.Size = New System.Drawing.Size(155, 113)
        Me.LabelEx9.TabIndex = 102
        Me.LabelEx9.Text = "「バックアップ」か「復元」を選択した場合は「作業ファイル」に誤りがないことを確認してください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "「作業ファイル」に誤りが" &
        "ある場合は「変更」ボタンをクリックしてください。"
        '
        'LabelEx8
        '
        Me.LabelEx8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelEx8.BackColor = System.Drawing.Color.Transparent
        Me.LabelEx8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelEx8.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LabelEx8.IsDefaultTitleLabel = False
        Me.LabelEx8.Location = New System.Drawing.Point(30, 30)
        Me.LabelEx8.Name = "LabelEx8"
        Me.LabelEx8.Size = New System.Drawing.Size(155, 51)
        Me.LabelEx8.TabIndex = 101
        Me.LabelEx8.Text = "「処理種別」を選択してください。"
        '
        'Bond803
        '
        Me.ClientSize = New System.Drawing.Size(1016, 672)
        Me.Controls.Add(Me.pnlBody)
        InputAreaPanelsSetting1.InputPanel = Me.pnlBody
        Me.InputAreaPanels.Add(InputAreaPanelsSetting1)
        Me.Name = "Bond803"
        Me.Text = "ＤＢメンテナンス"
        Me.WaitWinSetting.UseProgressBarStyle = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.Controls.SetChildIndex(Me.pnlBody, 0)
        Me.Controls.SetChildIndex(Me.pnlInfo, 0)
        Me.Controls.SetChildIndex(Me.lblTest1, 0)
        Me.Controls.SetChildIndex(Me.lblTest2, 0)
        Me.Controls.SetChildIndex(Me.lblTest3, 0)
        Me.Controls.SetChildIndex(Me.pnlButtons, 0)
        Me.pnlButtons.ResumeLayout(False)
        Me.pnlInfo.ResumeLayout(False)
        Me.pnlBody.ResumeLayout(False)
        Me.pnlBody.PerformLayout()
        Me.pnlB2Online.ResumeLayout(False)
        Me.pnlB2Online.PerformLayout()
        CType(Me.MyErrProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlBody As SmartCatTools.Forms.PanelEx
    Friend WithEvents fbdDump As SmartCatTools.Forms.FolderBrowserDialogEx
    Friend WithEvents lblB2Online As SmartCatTools.Forms.LabelEx
    Friend WithEvents pnlB2Online As SmartCatTools.Forms.PanelEx
    Friend WithEvents rdoProcTypeBackup As SmartCatTools.Forms.RadioButtonEx
    Friend WithEvents rdoProcTypeRestore As SmartCatTools.Forms.RadioButtonEx
    Friend WithEvents LabelEx3 As SmartCatTools.Forms.LabelEx
    Friend WithEvents txtExport As SmartCatTools.Forms.TextBoxEx
    Friend WithEvents btnFolder As SmartCatTools.Forms.ButtonEx
    Friend WithEvents rdoProcTypeGather As SmartCatTools.Forms.RadioButtonEx
    Protected WithEvents LabelEx6 As SmartCatTools.Forms.LabelEx
    Protected WithEvents LabelEx5 As SmartCatTools.Forms.LabelEx
    Protected WithEvents LabelEx1 As SmartCatTools.Forms.LabelEx
    Protected WithEvents LabelEx10 As SmartCatTools.Forms.LabelEx
    Protected WithEvents LabelEx9 As SmartCatTools.Forms.LabelEx
    Protected WithEvents LabelEx8 As SmartCatTools.Forms.LabelEx
    Friend WithEvents lblRestoreInfo As SmartCatTools.Forms.LabelEx
End Class

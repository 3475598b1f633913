<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Bond750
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Bond750))
        Me.LabelEx1 = New SmartCatTools.Forms.LabelEx()
        Me.LabelEx2 = New SmartCatTools.Forms.LabelEx()
        Me.btnSettings = New SmartCatTools.Forms.ButtonEx()
        Me.btnReadAll = New SmartCatTools.Forms.ButtonEx()
        Me.btnYokujituTutiOff = New SmartCatTools.Forms.ButtonEx()
        Me.btnAtoHyoji = New SmartCatTools.Forms.ButtonEx()
        Me.dgvGaldenexHdImp = New SmartCatTools.Forms.DataGridViewEx()
        Me.colYhdDisplayDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colYhdShowTitle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colYhdLink = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.colYhdLinkUrl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bdsGaldenexHdImp = New SmartCatTools.Forms.BindingSourceEx(Me.components)
        Me.dgvSmartCatInfo = New SmartCatTools.Forms.DataGridViewEx()
        Me.colScDisplayDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colScShowTitle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colScLink = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.colScLinkUrl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bdsSmartCatInfo = New SmartCatTools.Forms.BindingSourceEx(Me.components)
        Me.btnRefresh = New SmartCatTools.Forms.ButtonEx()
        Me.LabelEx3 = New SmartCatTools.Forms.LabelEx()
        CType(Me.dgvGaldenexHdImp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bdsGaldenexHdImp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvSmartCatInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bdsSmartCatInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyErrProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelEx1
        '
        Me.LabelEx1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelEx1.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.Shoudou
        Me.LabelEx1.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.LeftLine
        Me.LabelEx1.Location = New System.Drawing.Point(16, 232)
        Me.LabelEx1.Name = "LabelEx1"
        Me.LabelEx1.PatternBackColorA = System.Drawing.Color.LightCyan
        Me.LabelEx1.PatternBackColorB = System.Drawing.Color.LightCyan
        Me.LabelEx1.PatternBackColorC = System.Drawing.Color.LightCyan
        Me.LabelEx1.PatternBackColorD = System.Drawing.Color.LightCyan
        Me.LabelEx1.PatternBorderColorA = System.Drawing.Color.DarkCyan
        Me.LabelEx1.PatternBorderColorB = System.Drawing.Color.DarkCyan
        Me.LabelEx1.PatternBorderColorC = System.Drawing.Color.DarkCyan
        Me.LabelEx1.PatternBorderColorD = System.Drawing.Color.DarkCyan
        Me.LabelEx1.PatternBorderSizeA = 2.0!
        Me.LabelEx1.PatternBorderSizeB = 2.0!
        Me.LabelEx1.Size = New System.Drawing.Size(320, 24)
        Me.LabelEx1.TabIndex = 2
        Me.LabelEx1.Text = "スマートCatからのお知らせ"
        Me.LabelEx1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelEx2
        '
        Me.LabelEx2.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelEx2.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.Shoudou
        Me.LabelEx2.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.LeftLine
        Me.LabelEx2.Location = New System.Drawing.Point(16, 16)
        Me.LabelEx2.Name = "LabelEx2"
        Me.LabelEx2.PatternBackColorA = System.Drawing.Color.LightCyan
        Me.LabelEx2.PatternBackColorB = System.Drawing.Color.LightCyan
        Me.LabelEx2.PatternBackColorC = System.Drawing.Color.LightCyan
        Me.LabelEx2.PatternBackColorD = System.Drawing.Color.LightCyan
        Me.LabelEx2.PatternBorderColorA = System.Drawing.Color.DarkCyan
        Me.LabelEx2.PatternBorderColorB = System.Drawing.Color.DarkCyan
        Me.LabelEx2.PatternBorderColorC = System.Drawing.Color.DarkCyan
        Me.LabelEx2.PatternBorderColorD = System.Drawing.Color.DarkCyan
        Me.LabelEx2.PatternBorderSizeA = 2.0!
        Me.LabelEx2.PatternBorderSizeB = 2.0!
        Me.LabelEx2.Size = New System.Drawing.Size(320, 24)
        Me.LabelEx2.TabIndex = 0
        Me.LabelEx2.Text = "ヤマト運輸からの重要なお知らせ"
        Me.LabelEx2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSettings
        '
        Me.btnSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSettings.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSettings.Location = New System.Drawing.Point(16, 432)
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.Size = New System.Drawing.Size(54, 40)
        Me.btnSettings.TabIndex = 7
        Me.btnSettings.TabStop = False
        Me.btnSettings.Text = "設定"
        Me.btnSettings.UseVisualStyleBackColor = True
        '
        'btnReadAll
        '
        Me.btnReadAll.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnReadAll.Location = New System.Drawing.Point(91, 432)
        Me.btnReadAll.Name = "btnReadAll"
        Me.btnReadAll.Size = New System.Drawing.Size(144, 40)
        Me.btnReadAll.TabIndex = 6
        Me.btnReadAll.Text = "全て既読にする"
        Me.btnReadAll.UseVisualStyleBackColor = True
        '
        'btnYokujituTutiOff
        '
        Me.btnYokujituTutiOff.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnYokujituTutiOff.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnYokujituTutiOff.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnYokujituTutiOff.Location = New System.Drawing.Point(723, 432)
        Me.btnYokujituTutiOff.Name = "btnYokujituTutiOff"
        Me.btnYokujituTutiOff.Size = New System.Drawing.Size(168, 40)
        Me.btnYokujituTutiOff.TabIndex = 5
        Me.btnYokujituTutiOff.Text = "翌日まで表示しない"
        Me.btnYokujituTutiOff.UseVisualStyleBackColor = False
        '
        'btnAtoHyoji
        '
        Me.btnAtoHyoji.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAtoHyoji.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnAtoHyoji.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnAtoHyoji.Location = New System.Drawing.Point(597, 432)
        Me.btnAtoHyoji.Name = "btnAtoHyoji"
        Me.btnAtoHyoji.Size = New System.Drawing.Size(120, 40)
        Me.btnAtoHyoji.TabIndex = 4
        Me.btnAtoHyoji.Text = "後で表示する"
        Me.btnAtoHyoji.UseVisualStyleBackColor = False
        '
        'dgvGaldenexHdImp
        '
        Me.dgvGaldenexHdImp.AllowUserToAddRows = False
        Me.dgvGaldenexHdImp.AllowUserToDeleteRows = False
        Me.dgvGaldenexHdImp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvGaldenexHdImp.AutoGenerateColumns = False
        Me.dgvGaldenexHdImp.CellMove = DravaLia.Forms.DataGridViewExBase.CellMoveModeType.Toukiwaku
        Me.dgvGaldenexHdImp.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvGaldenexHdImp.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvGaldenexHdImp.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvGaldenexHdImp.ColumnHeadersVisible = False
        Me.dgvGaldenexHdImp.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colYhdDisplayDate, Me.colYhdShowTitle, Me.colYhdLink, Me.colYhdLinkUrl})
        Me.bdsGaldenexHdImp.DataSource = GetType(SmartCatTools.Entity.BoundaryEntity.BnEntityNoticeList)
        Me.dgvGaldenexHdImp.DataSource = Me.bdsGaldenexHdImp
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvGaldenexHdImp.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvGaldenexHdImp.IsControlClear = False
        Me.dgvGaldenexHdImp.Location = New System.Drawing.Point(16, 56)
        Me.dgvGaldenexHdImp.MultiSelect = False
        Me.dgvGaldenexHdImp.MyDefaultCellStyleNormal.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvGaldenexHdImp.MyDefaultCellStyleReadOnly.BackColor = System.Drawing.Color.Gainsboro
        Me.dgvGaldenexHdImp.Name = "dgvGaldenexHdImp"
        Me.dgvGaldenexHdImp.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvGaldenexHdImp.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvGaldenexHdImp.RowHeadersVisible = False
        Me.dgvGaldenexHdImp.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.SystemColors.Window
        Me.dgvGaldenexHdImp.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvGaldenexHdImp.RowTemplate.Height = 30
        Me.dgvGaldenexHdImp.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvGaldenexHdImp.Size = New System.Drawing.Size(875, 144)
        Me.dgvGaldenexHdImp.TabIndex = 1
        Me.dgvGaldenexHdImp.TabStop = False
        Me.dgvGaldenexHdImp.ViewItemName = "ヤマト運輸からの重要なお知らせ"
        '
        'colYhdDisplayDate
        '
        Me.colYhdDisplayDate.DataPropertyName = "Display_Date"
        DataGridViewCellStyle4.Padding = New System.Windows.Forms.Padding(4)
        Me.colYhdDisplayDate.DefaultCellStyle = DataGridViewCellStyle4
        Me.colYhdDisplayDate.HeaderText = ""
        Me.colYhdDisplayDate.Name = "colYhdDisplayDate"
        Me.colYhdDisplayDate.ReadOnly = True
        Me.colYhdDisplayDate.Width = 104
        '
        'colYhdShowTitle
        '
        Me.colYhdShowTitle.DataPropertyName = "ShowTitle"
        DataGridViewCellStyle5.Padding = New System.Windows.Forms.Padding(4)
        Me.colYhdShowTitle.DefaultCellStyle = DataGridViewCellStyle5
        Me.colYhdShowTitle.HeaderText = ""
        Me.colYhdShowTitle.Name = "colYhdShowTitle"
        Me.colYhdShowTitle.ReadOnly = True
        Me.colYhdShowTitle.Width = 711
        '
        'colYhdLink
        '
        Me.colYhdLink.HeaderText = ""
        Me.colYhdLink.Name = "colYhdLink"
        Me.colYhdLink.ReadOnly = True
        Me.colYhdLink.Text = "詳細"
        Me.colYhdLink.UseColumnTextForButtonValue = True
        Me.colYhdLink.Width = 40
        '
        'colYhdLinkUrl
        '
        Me.colYhdLinkUrl.DataPropertyName = "Link_url"
        Me.colYhdLinkUrl.HeaderText = ""
        Me.colYhdLinkUrl.Name = "colYhdLinkUrl"
        Me.colYhdLinkUrl.ReadOnly = True
        Me.colYhdLinkUrl.Visible = False
        '
        'dgvSmartCatInfo
        '
        Me.dgvSmartCatInfo.AllowUserToAddRows = False
        Me.dgvSmartCatInfo.AllowUserToDeleteRows = False
        Me.dgvSmartCatInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvSmartCatInfo.AutoGenerateColumns = False
        Me.dgvSmartCatInfo.CellMove = DravaLia.Forms.DataGridViewExBase.CellMoveModeType.Toukiwaku
        Me.dgvSmartCatInfo.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSmartCatInfo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvSmartCatInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSmartCatInfo.ColumnHeadersVisible = False
        Me.dgvSmartCatInfo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colScDisplayDate, Me.colScShowTitle, Me.colScLink, Me.colScLinkUrl})
        Me.bdsSmartCatInfo.DataSource = GetType(SmartCatTools.Entity.BoundaryEntity.BnEntityNoticeList)
        Me.dgvSmartCatInfo.DataSource = Me.bdsSmartCatInfo
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSmartCatInfo.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgvSmartCatInfo.IsControlClear = False
        Me.dgvSmartCatInfo.Location = New System.Drawing.Point(16, 272)
        Me.dgvSmartCatInfo.MultiSelect = False
        Me.dgvSmartCatInfo.MyDefaultCellStyleNormal.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvSmartCatInfo.MyDefaultCellStyleReadOnly.BackColor = System.Drawing.Color.Gainsboro
        Me.dgvSmartCatInfo.Name = "dgvSmartCatInfo"
        Me.dgvSmartCatInfo.ReadOnly = True
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSmartCatInfo.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvSmartCatInfo.RowHeadersVisible = False
        Me.dgvSmartCatInfo.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.SystemColors.Window
        Me.dgvSmartCatInfo.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvSmartCatInfo.RowTemplate.Height = 30
        Me.dgvSmartCatInfo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSmartCatInfo.Size = New System.Drawing.Size(875, 144)
        Me.dgvSmartCatInfo.TabIndex = 3
        Me.dgvSmartCatInfo.TabStop = False
        Me.dgvSmartCatInfo.ViewItemName = "スマートCatからのお知らせ"
        '
        'colScDisplayDate
        '
        Me.colScDisplayDate.DataPropertyName = "Display_Date"
        DataGridViewCellStyle9.Padding = New System.Windows.Forms.Padding(4)
        Me.colScDisplayDate.DefaultCellStyle = DataGridViewCellStyle9
        Me.colScDisplayDate.HeaderText = ""
        Me.colScDisplayDate.Name = "colScDisplayDate"
        Me.colScDisplayDate.ReadOnly = True
        Me.colScDisplayDate.Width = 104
        '
        'colScShowTitle
        '
        Me.colScShowTitle.DataPropertyName = "ShowTitle"
        DataGridViewCellStyle10.Padding = New System.Windows.Forms.Padding(4)
        Me.colScShowTitle.DefaultCellStyle = DataGridViewCellStyle10
        Me.colScShowTitle.HeaderText = ""
        Me.colScShowTitle.Name = "colScShowTitle"
        Me.colScShowTitle.ReadOnly = True
        Me.colScShowTitle.Width = 711
        '
        'colScLink
        '
        Me.colScLink.HeaderText = ""
        Me.colScLink.Name = "colScLink"
        Me.colScLink.ReadOnly = True
        Me.colScLink.Text = "詳細"
        Me.colScLink.UseColumnTextForButtonValue = True
        Me.colScLink.Width = 40
        '
        'colScLinkUrl
        '
        Me.colScLinkUrl.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colScLinkUrl.DataPropertyName = "Link_url"
        Me.colScLinkUrl.HeaderText = ""
        Me.colScLinkUrl.Name = "colScLinkUrl"
        Me.colScLinkUrl.ReadOnly = True
        Me.colScLinkUrl.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colScLinkUrl.Visible = False
        '
        'btnRefresh
        '
        Me.btnRefresh.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRefresh.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnRefresh.Location = New System.Drawing.Point(837, 10)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(54, 40)
        Me.btnRefresh.TabIndex = 8
        Me.btnRefresh.TabStop = False
        Me.btnRefresh.Text = "取得"
        Me.btnRefresh.UseVisualStyleBackColor = True
        Me.btnRefresh.Visible = False
        '
        'LabelEx3
        '
        Me.LabelEx3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelEx3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelEx3.IsDefaultTitleLabel = False
        Me.LabelEx3.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.Shoudou
        Me.LabelEx3.Location = New System.Drawing.Point(16, 205)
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
        Me.LabelEx3.Size = New System.Drawing.Size(875, 23)
        Me.LabelEx3.TabIndex = 9
        Me.LabelEx3.Text = "※「ヤマト運輸からの重要なお知らせ」についてのお問い合わせは、各お知らせページ内に記載されているお問い合わせ先までご連絡をお願いいたします。"
        Me.LabelEx3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelEx3.UseCompatibleTextRendering = True
        '
        'Bond750
        '
        Me.ClientSize = New System.Drawing.Size(911, 489)
        Me.Controls.Add(Me.LabelEx3)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.dgvSmartCatInfo)
        Me.Controls.Add(Me.btnAtoHyoji)
        Me.Controls.Add(Me.btnYokujituTutiOff)
        Me.Controls.Add(Me.btnReadAll)
        Me.Controls.Add(Me.btnSettings)
        Me.Controls.Add(Me.dgvGaldenexHdImp)
        Me.Controls.Add(Me.LabelEx2)
        Me.Controls.Add(Me.LabelEx1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Bond750"
        Me.Text = "お知らせ通知 for スマートCat VerX.X.X"
        CType(Me.dgvGaldenexHdImp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bdsGaldenexHdImp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvSmartCatInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bdsSmartCatInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyErrProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LabelEx1 As Forms.LabelEx
    Friend WithEvents LabelEx2 As Forms.LabelEx
    Friend WithEvents bdsGaldenexHdImp As Forms.BindingSourceEx
    Friend WithEvents bdsSmartCatInfo As Forms.BindingSourceEx
    Friend WithEvents btnSettings As Forms.ButtonEx
    Friend WithEvents btnReadAll As Forms.ButtonEx
    Friend WithEvents btnYokujituTutiOff As Forms.ButtonEx
    Friend WithEvents btnAtoHyoji As Forms.ButtonEx
    Friend WithEvents dgvGaldenexHdImp As Forms.DataGridViewEx
    Friend WithEvents dgvSmartCatInfo As Forms.DataGridViewEx
    Friend WithEvents btnRefresh As Forms.ButtonEx
    Friend WithEvents LabelEx3 As Forms.LabelEx
    Friend WithEvents colYhdDisplayDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colYhdShowTitle As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colYhdLink As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents colYhdLinkUrl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colScDisplayDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colScShowTitle As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colScLink As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents colScLinkUrl As System.Windows.Forms.DataGridViewTextBoxColumn
End Class

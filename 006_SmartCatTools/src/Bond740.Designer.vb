<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Bond740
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Bond740))
        Me.btnSettings = New SmartCatTools.Forms.ButtonEx()
        Me.btnExceute = New SmartCatTools.Forms.ButtonEx()
        Me.btnAtLatter = New SmartCatTools.Forms.ButtonEx()
        Me.btnExit = New SmartCatTools.Forms.ButtonEx()
        Me.Label15 = New SmartCatTools.Forms.LabelEx()
        Me.Label11 = New SmartCatTools.Forms.LabelEx()
        Me.lblLatestVersion = New SmartCatTools.Forms.LabelEx()
        Me.lblLatestClientVersion = New SmartCatTools.Forms.LabelEx()
        Me.lblLatestServerVersion = New SmartCatTools.Forms.LabelEx()
        Me.lblCurrentClientVersion = New SmartCatTools.Forms.LabelEx()
        Me.lblCurrentServerVersion = New SmartCatTools.Forms.LabelEx()
        Me.lblInfo = New SmartCatTools.Forms.LabelEx()
        Me.lblCurrentVersion = New SmartCatTools.Forms.LabelEx()
        Me.dgvReleaseList = New SmartCatTools.Forms.DataGridViewEx()
        Me.colReleaseSeq = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colReleaseDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVersion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colComment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPatchKey = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bdsReleaseList = New SmartCatTools.Forms.BindingSourceEx(Me.components)
        Me.bwUpdate = New System.ComponentModel.BackgroundWorker()
        Me.pgbUpdate = New System.Windows.Forms.ProgressBar()
        Me.dgvLogs = New SmartCatTools.Forms.DataGridViewEx()
        Me.colLog = New DravaLia.Forms.DataGridViewColumn.DataGridViewTextBoxColumnExBase()
        Me.bdsLogs = New SmartCatTools.Forms.BindingSourceEx(Me.components)
        Me.bdsDbSession = New SmartCatTools.Forms.BindingSourceEx(Me.components)
        Me.dgvDbSession = New SmartCatTools.Forms.DataGridViewEx()
        Me.colPid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colClientAddr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBackendStart = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDatName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUseName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colApplicationName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvReleaseList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bdsReleaseList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvLogs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bdsLogs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bdsDbSession, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvDbSession, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyErrProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSettings
        '
        Me.btnSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSettings.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSettings.Location = New System.Drawing.Point(12, 515)
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.Size = New System.Drawing.Size(80, 36)
        Me.btnSettings.TabIndex = 3
        Me.btnSettings.Text = "設定"
        Me.btnSettings.UseVisualStyleBackColor = True
        '
        'btnExceute
        '
        Me.btnExceute.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExceute.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnExceute.Location = New System.Drawing.Point(204, 509)
        Me.btnExceute.Name = "btnExceute"
        Me.btnExceute.Size = New System.Drawing.Size(268, 40)
        Me.btnExceute.TabIndex = 4
        Me.btnExceute.Text = "バージョンアップ開始"
        Me.btnExceute.UseVisualStyleBackColor = True
        '
        'btnAtLatter
        '
        Me.btnAtLatter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAtLatter.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnAtLatter.Location = New System.Drawing.Point(487, 509)
        Me.btnAtLatter.Name = "btnAtLatter"
        Me.btnAtLatter.Size = New System.Drawing.Size(230, 40)
        Me.btnAtLatter.TabIndex = 5
        Me.btnAtLatter.Text = "XX日後に表示する"
        Me.btnAtLatter.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnExit.Location = New System.Drawing.Point(730, 509)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(90, 40)
        Me.btnExit.TabIndex = 6
        Me.btnExit.Text = "終了"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.IsDefaultTitleLabel = False
        Me.Label15.Location = New System.Drawing.Point(66, 210)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(120, 26)
        Me.Label15.TabIndex = 20
        Me.Label15.Text = "クライアント"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.IsDefaultTitleLabel = False
        Me.Label11.Location = New System.Drawing.Point(66, 177)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(120, 26)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "サーバー"
        '
        'lblLatestVersion
        '
        Me.lblLatestVersion.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLatestVersion.IsDefaultTitleLabel = False
        Me.lblLatestVersion.Location = New System.Drawing.Point(439, 145)
        Me.lblLatestVersion.Name = "lblLatestVersion"
        Me.lblLatestVersion.Size = New System.Drawing.Size(227, 26)
        Me.lblLatestVersion.TabIndex = 10
        Me.lblLatestVersion.Text = "最新バージョン"
        Me.lblLatestVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLatestClientVersion
        '
        Me.lblLatestClientVersion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLatestClientVersion.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLatestClientVersion.IsControlClear = True
        Me.lblLatestClientVersion.IsDefaultTitleLabel = False
        Me.lblLatestClientVersion.Location = New System.Drawing.Point(439, 209)
        Me.lblLatestClientVersion.Name = "lblLatestClientVersion"
        Me.lblLatestClientVersion.Size = New System.Drawing.Size(227, 26)
        Me.lblLatestClientVersion.TabIndex = 11
        Me.lblLatestClientVersion.Text = "4.3.1"
        Me.lblLatestClientVersion.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblLatestServerVersion
        '
        Me.lblLatestServerVersion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLatestServerVersion.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLatestServerVersion.IsControlClear = True
        Me.lblLatestServerVersion.IsDefaultTitleLabel = False
        Me.lblLatestServerVersion.Location = New System.Drawing.Point(439, 177)
        Me.lblLatestServerVersion.Name = "lblLatestServerVersion"
        Me.lblLatestServerVersion.Size = New System.Drawing.Size(227, 26)
        Me.lblLatestServerVersion.TabIndex = 12
        Me.lblLatestServerVersion.Text = "4.3.1"
        Me.lblLatestServerVersion.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCurrentClientVersion
        '
        Me.lblCurrentClientVersion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCurrentClientVersion.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCurrentClientVersion.IsControlClear = True
        Me.lblCurrentClientVersion.IsDefaultTitleLabel = False
        Me.lblCurrentClientVersion.Location = New System.Drawing.Point(192, 209)
        Me.lblCurrentClientVersion.Name = "lblCurrentClientVersion"
        Me.lblCurrentClientVersion.Size = New System.Drawing.Size(227, 26)
        Me.lblCurrentClientVersion.TabIndex = 13
        Me.lblCurrentClientVersion.Text = "4.3.0"
        Me.lblCurrentClientVersion.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCurrentServerVersion
        '
        Me.lblCurrentServerVersion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCurrentServerVersion.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCurrentServerVersion.IsControlClear = True
        Me.lblCurrentServerVersion.IsDefaultTitleLabel = False
        Me.lblCurrentServerVersion.Location = New System.Drawing.Point(192, 177)
        Me.lblCurrentServerVersion.Name = "lblCurrentServerVersion"
        Me.lblCurrentServerVersion.Size = New System.Drawing.Size(227, 26)
        Me.lblCurrentServerVersion.TabIndex = 14
        Me.lblCurrentServerVersion.Text = "4.3.XX.XX(999999999)"
        Me.lblCurrentServerVersion.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblInfo
        '
        Me.lblInfo.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblInfo.IsDefaultTitleLabel = False
        Me.lblInfo.Location = New System.Drawing.Point(9, 9)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(810, 132)
        Me.lblInfo.TabIndex = 15
        Me.lblInfo.Text = "スマートＣａｔのバージョンアップを行います。 " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "開始前に、あらかじめスマートC" &
    "atアプリケーションを終了し全てのファイルを閉じてください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "この間はスマートCatは使用不可になります。また途中で中断することは出来ません。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "よろしければ「バージョンアップ開始」を" &
    "押してください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "バージョンアップの実行推奨時間：平日10:00－17:00"
        '
        'lblCurrentVersion
        '
        Me.lblCurrentVersion.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCurrentVersion.IsDefaultTitleLabel = False
        Me.lblCurrentVersion.Location = New System.Drawing.Point(192, 145)
        Me.lblCurrentVersion.Name = "lblCurrentVersion"
        Me.lblCurrentVersion.Size = New System.Drawing.Size(227, 26)
        Me.lblCurrentVersion.TabIndex = 19
        Me.lblCurrentVersion.Text = "現在のバージョン"
        Me.lblCurrentVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dgvReleaseList
        '
        Me.dgvReleaseList.AllowUserToAddRows = False
        Me.dgvReleaseList.AllowUserToDeleteRows = False
        Me.dgvReleaseList.AutoGenerateColumns = False
        Me.dgvReleaseList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvReleaseList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colReleaseSeq, Me.colReleaseDate, Me.colVersion, Me.colComment, Me.colStatus, Me.colPatchKey})
        Me.bdsReleaseList.DataSource = GetType(SmartCatTools.Entity.WorkEntity.WkEntityPatch)
        Me.dgvReleaseList.DataSource = Me.bdsReleaseList
        Me.dgvReleaseList.Location = New System.Drawing.Point(11, 321)
        Me.dgvReleaseList.MyDefaultCellStyleReadOnly.BackColor = System.Drawing.Color.Gainsboro
        Me.dgvReleaseList.Name = "dgvReleaseList"
        Me.dgvReleaseList.ReadOnly = True
        Me.dgvReleaseList.RowHeadersVisible = False
        Me.dgvReleaseList.RowTemplate.Height = 21
        Me.dgvReleaseList.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvReleaseList.ShowEditingIcon = False
        Me.dgvReleaseList.Size = New System.Drawing.Size(809, 64)
        Me.dgvReleaseList.TabIndex = 1
        Me.dgvReleaseList.TabStop = False
        Me.dgvReleaseList.ViewItemName = "リリースリスト"
        '
        'colReleaseSeq
        '
        Me.colReleaseSeq.DataPropertyName = "ReleaseSeq"
        Me.colReleaseSeq.HeaderText = "リリース番号"
        Me.colReleaseSeq.Name = "colReleaseSeq"
        Me.colReleaseSeq.ReadOnly = True
        '
        'colReleaseDate
        '
        Me.colReleaseDate.DataPropertyName = "ReleaseDate"
        Me.colReleaseDate.HeaderText = "リリース日"
        Me.colReleaseDate.Name = "colReleaseDate"
        Me.colReleaseDate.ReadOnly = True
        '
        'colVersion
        '
        Me.colVersion.DataPropertyName = "Version"
        Me.colVersion.HeaderText = "バージョン"
        Me.colVersion.Name = "colVersion"
        Me.colVersion.ReadOnly = True
        '
        'colComment
        '
        Me.colComment.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colComment.DataPropertyName = "Comment"
        Me.colComment.HeaderText = "概要"
        Me.colComment.Name = "colComment"
        Me.colComment.ReadOnly = True
        Me.colComment.Width = 320
        '
        'colStatus
        '
        Me.colStatus.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colStatus.HeaderText = "ステータス"
        Me.colStatus.Name = "colStatus"
        Me.colStatus.ReadOnly = True
        '
        'colPatchKey
        '
        Me.colPatchKey.DataPropertyName = "PatchKey"
        Me.colPatchKey.HeaderText = "パッチキー"
        Me.colPatchKey.Name = "colPatchKey"
        Me.colPatchKey.ReadOnly = True
        Me.colPatchKey.Visible = False
        '
        'bdsReleaseList
        '
        '
        'bwUpdate
        '
        Me.bwUpdate.WorkerSupportsCancellation = True
        '
        'pgbUpdate
        '
        Me.pgbUpdate.Location = New System.Drawing.Point(11, 391)
        Me.pgbUpdate.Name = "pgbUpdate"
        Me.pgbUpdate.Size = New System.Drawing.Size(809, 22)
        Me.pgbUpdate.TabIndex = 25
        '
        'dgvLogs
        '
        Me.dgvLogs.AllowUserToAddRows = False
        Me.dgvLogs.AllowUserToDeleteRows = False
        Me.dgvLogs.AutoGenerateColumns = False
        Me.dgvLogs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLogs.ColumnHeadersVisible = False
        Me.dgvLogs.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colLog})
        Me.bdsLogs.DataSource = GetType(System.Collections.Generic.KeyValuePair(Of String, String))
        Me.dgvLogs.DataSource = Me.bdsLogs
        Me.dgvLogs.Location = New System.Drawing.Point(11, 418)
        Me.dgvLogs.MyDefaultCellStyleReadOnly.BackColor = System.Drawing.Color.Gainsboro
        Me.dgvLogs.Name = "dgvLogs"
        Me.dgvLogs.ReadOnly = True
        Me.dgvLogs.RowHeadersVisible = False
        Me.dgvLogs.RowTemplate.Height = 21
        Me.dgvLogs.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.dgvLogs.ShowEditingIcon = False
        Me.dgvLogs.Size = New System.Drawing.Size(809, 81)
        Me.dgvLogs.TabIndex = 2
        Me.dgvLogs.TabStop = False
        '
        'colLog
        '
        Me.colLog.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colLog.DataPropertyName = "Value"
        Me.colLog.HeaderText = "ログ"
        Me.colLog.IsJudgeDeleteEmptyValue = ""
        Me.colLog.Name = "colLog"
        Me.colLog.ReadOnly = True
        Me.colLog.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'bdsLogs
        '
        '
        'bdsDbSession
        '
        '
        'dgvDbSession
        '
        Me.dgvDbSession.AllowUserToAddRows = False
        Me.dgvDbSession.AllowUserToDeleteRows = False
        Me.dgvDbSession.AutoGenerateColumns = False
        Me.dgvDbSession.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDbSession.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPid, Me.colClientAddr, Me.colBackendStart, Me.colDatName, Me.colUseName, Me.colApplicationName})
        Me.bdsDbSession.DataSource = GetType(SmartCatTools.Entity.BoundaryEntity.BnEntity740DbSession)
        Me.dgvDbSession.DataSource = Me.bdsDbSession
        Me.dgvDbSession.Location = New System.Drawing.Point(11, 251)
        Me.dgvDbSession.MultiSelect = False
        Me.dgvDbSession.MyDefaultCellStyleReadOnly.BackColor = System.Drawing.Color.Gainsboro
        Me.dgvDbSession.Name = "dgvDbSession"
        Me.dgvDbSession.ReadOnly = True
        Me.dgvDbSession.RowHeadersVisible = False
        Me.dgvDbSession.RowTemplate.Height = 21
        Me.dgvDbSession.ShowEditingIcon = False
        Me.dgvDbSession.Size = New System.Drawing.Size(809, 64)
        Me.dgvDbSession.TabIndex = 0
        Me.dgvDbSession.TabStop = False
        Me.dgvDbSession.ViewItemName = "データベースセッションリスト"
        '
        'colPid
        '
        Me.colPid.DataPropertyName = "Pid"
        Me.colPid.HeaderText = "プロセス番号"
        Me.colPid.Name = "colPid"
        Me.colPid.ReadOnly = True
        '
        'colClientAddr
        '
        Me.colClientAddr.DataPropertyName = "ClientAddr"
        Me.colClientAddr.HeaderText = "接続端末IP"
        Me.colClientAddr.Name = "colClientAddr"
        Me.colClientAddr.ReadOnly = True
        Me.colClientAddr.Width = 160
        '
        'colBackendStart
        '
        Me.colBackendStart.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colBackendStart.DataPropertyName = "BackendStart"
        Me.colBackendStart.HeaderText = "接続開始時刻"
        Me.colBackendStart.Name = "colBackendStart"
        Me.colBackendStart.ReadOnly = True
        '
        'colDatName
        '
        Me.colDatName.DataPropertyName = "DatName"
        Me.colDatName.HeaderText = "データベース名"
        Me.colDatName.Name = "colDatName"
        Me.colDatName.ReadOnly = True
        Me.colDatName.Visible = False
        '
        'colUseName
        '
        Me.colUseName.DataPropertyName = "UseName"
        Me.colUseName.HeaderText = "ユーザー名"
        Me.colUseName.Name = "colUseName"
        Me.colUseName.ReadOnly = True
        Me.colUseName.Visible = False
        '
        'colApplicationName
        '
        Me.colApplicationName.DataPropertyName = "ApplicationName"
        Me.colApplicationName.HeaderText = "アプリケーション名"
        Me.colApplicationName.Name = "colApplicationName"
        Me.colApplicationName.ReadOnly = True
        Me.colApplicationName.Visible = False
        '
        'Bond740
        '
        Me.ClientSize = New System.Drawing.Size(832, 561)
        Me.Controls.Add(Me.dgvDbSession)
        Me.Controls.Add(Me.dgvLogs)
        Me.Controls.Add(Me.pgbUpdate)
        Me.Controls.Add(Me.dgvReleaseList)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.lblLatestVersion)
        Me.Controls.Add(Me.lblLatestClientVersion)
        Me.Controls.Add(Me.lblLatestServerVersion)
        Me.Controls.Add(Me.lblCurrentClientVersion)
        Me.Controls.Add(Me.lblCurrentServerVersion)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.lblCurrentVersion)
        Me.Controls.Add(Me.btnAtLatter)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnExceute)
        Me.Controls.Add(Me.btnSettings)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Bond740"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Bond740"
        CType(Me.dgvReleaseList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bdsReleaseList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvLogs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bdsLogs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bdsDbSession, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvDbSession, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyErrProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnSettings As Forms.ButtonEx
    Friend WithEvents btnExceute As Forms.ButtonEx
    Friend WithEvents btnAtLatter As Forms.ButtonEx
    Friend WithEvents btnExit As Forms.ButtonEx
    Friend WithEvents Label15 As Forms.LabelEx
    Friend WithEvents Label11 As Forms.LabelEx
    Friend WithEvents lblLatestVersion As Forms.LabelEx
    Friend WithEvents lblLatestClientVersion As Forms.LabelEx
    Friend WithEvents lblLatestServerVersion As Forms.LabelEx
    Friend WithEvents lblCurrentClientVersion As Forms.LabelEx
    Friend WithEvents lblCurrentServerVersion As Forms.LabelEx
    Friend WithEvents lblCurrentVersion As Forms.LabelEx
    Friend WithEvents lblInfo As Forms.LabelEx
    Friend WithEvents dgvReleaseList As Forms.DataGridViewEx
    Friend WithEvents bwUpdate As System.ComponentModel.BackgroundWorker
    Friend WithEvents pgbUpdate As ProgressBar
    Friend WithEvents dgvLogs As Forms.DataGridViewEx
    Friend WithEvents bdsLogs As Forms.BindingSourceEx
    Friend WithEvents bdsReleaseList As Forms.BindingSourceEx
    Friend WithEvents colLog As DravaLia.Forms.DataGridViewColumn.DataGridViewTextBoxColumnExBase
    Friend WithEvents bdsDbSession As Forms.BindingSourceEx
    Friend WithEvents dgvDbSession As Forms.DataGridViewEx
    Friend WithEvents colPid As DataGridViewTextBoxColumn
    Friend WithEvents colClientAddr As DataGridViewTextBoxColumn
    Friend WithEvents colBackendStart As DataGridViewTextBoxColumn
    Friend WithEvents colDatName As DataGridViewTextBoxColumn
    Friend WithEvents colUseName As DataGridViewTextBoxColumn
    Friend WithEvents colApplicationName As DataGridViewTextBoxColumn
    Friend WithEvents colReleaseSeq As DataGridViewTextBoxColumn
    Friend WithEvents colReleaseDate As DataGridViewTextBoxColumn
    Friend WithEvents colVersion As DataGridViewTextBoxColumn
    Friend WithEvents colComment As DataGridViewTextBoxColumn
    Friend WithEvents colStatus As DataGridViewTextBoxColumn
    Friend WithEvents colPatchKey As DataGridViewTextBoxColumn
End Class

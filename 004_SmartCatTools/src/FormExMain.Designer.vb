<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormExMain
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
        Dim LinkControlSetteing1 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
        Dim LinkControlSetteing2 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
        Dim LinkControlSetteing3 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
        Dim LinkControlSetteing4 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
        Dim LinkControlSetteing5 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
        Dim LinkControlSetteing6 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
        Dim LinkControlSetteing7 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
        Dim LinkControlSetteing8 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
        Dim LinkControlSetteing9 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
        Dim LinkControlSetteing10 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
        Dim LinkControlSetteing11 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
        Dim LinkControlSetteing12 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
        Dim LinkControlSetteing13 As DravaLia.Forms.LinkControlSetteing = New DravaLia.Forms.LinkControlSetteing()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormExMain))
        Me.lblFnc21 = New SmartCatTools.Forms.LabelEx()
        Me.lblFnc02 = New SmartCatTools.Forms.LabelEx()
        Me.lblFnc03 = New SmartCatTools.Forms.LabelEx()
        Me.lblFnc05 = New SmartCatTools.Forms.LabelEx()
        Me.lblFnc04 = New SmartCatTools.Forms.LabelEx()
        Me.lblFnc01 = New SmartCatTools.Forms.LabelEx()
        Me.lblFnc06 = New SmartCatTools.Forms.LabelEx()
        Me.lblFnc10 = New SmartCatTools.Forms.LabelEx()
        Me.lblFnc08 = New SmartCatTools.Forms.LabelEx()
        Me.lblFnc07 = New SmartCatTools.Forms.LabelEx()
        Me.lblFnc11 = New SmartCatTools.Forms.LabelEx()
        Me.lblFnc09 = New SmartCatTools.Forms.LabelEx()
        Me.lblFnc12 = New SmartCatTools.Forms.LabelEx()
        Me.pnlButtons = New SmartCatTools.Forms.PanelEx()
        Me.btnFnc21 = New SmartCatTools.Forms.ButtonEx()
        Me.btnFnc02 = New SmartCatTools.Forms.ButtonEx()
        Me.btnFnc03 = New SmartCatTools.Forms.ButtonEx()
        Me.btnFnc05 = New SmartCatTools.Forms.ButtonEx()
        Me.btnFnc04 = New SmartCatTools.Forms.ButtonEx()
        Me.btnFnc01 = New SmartCatTools.Forms.ButtonEx()
        Me.btnFnc06 = New SmartCatTools.Forms.ButtonEx()
        Me.btnFnc10 = New SmartCatTools.Forms.ButtonEx()
        Me.btnFnc08 = New SmartCatTools.Forms.ButtonEx()
        Me.btnFnc07 = New SmartCatTools.Forms.ButtonEx()
        Me.btnFnc11 = New SmartCatTools.Forms.ButtonEx()
        Me.btnFnc09 = New SmartCatTools.Forms.ButtonEx()
        Me.btnFnc12 = New SmartCatTools.Forms.ButtonEx()
        Me.rasMenuInfo = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.lblTest1 = New SmartCatTools.Forms.LabelEx()
        Me.lblTest2 = New SmartCatTools.Forms.LabelEx()
        Me.lblTest3 = New SmartCatTools.Forms.LabelEx()
        Me.pnlInfo = New SmartCatTools.Forms.PanelEx()
        Me.lblConfirm = New SmartCatTools.Forms.LabelEx()
        Me.lblSearchInfo1 = New SmartCatTools.Forms.LabelEx()
        Me.lblSearchInfo2 = New SmartCatTools.Forms.LabelEx()
        Me.lblOpeInfo99 = New SmartCatTools.Forms.LabelEx()
        Me.lblFootInfo11 = New SmartCatTools.Forms.LabelEx()
        Me.lblFootInfo22 = New SmartCatTools.Forms.LabelEx()
        Me.lblOpeInfoRect99 = New SmartCatTools.Forms.LabelEx()
        Me.pnlButtons.SuspendLayout()
        Me.pnlInfo.SuspendLayout()
        CType(Me.MyErrProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblFnc21
        '
        Me.lblFnc21.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblFnc21.BackColor = System.Drawing.Color.Transparent
        Me.lblFnc21.Enabled = False
        Me.lblFnc21.Font = New System.Drawing.Font("Vrinda", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFnc21.ForeColor = System.Drawing.Color.Navy
        Me.lblFnc21.IsDefaultTitleLabel = False
        Me.lblFnc21.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.[Pattern]
        Me.lblFnc21.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
        Me.lblFnc21.Location = New System.Drawing.Point(913, 6)
        Me.lblFnc21.Name = "lblFnc21"
        Me.lblFnc21.Padding = New System.Windows.Forms.Padding(1)
        Me.lblFnc21.PatternBackColorA = System.Drawing.Color.LightSkyBlue
        Me.lblFnc21.PatternBackColorB = System.Drawing.SystemColors.Highlight
        Me.lblFnc21.PatternBackColorC = System.Drawing.Color.DodgerBlue
        Me.lblFnc21.PatternBackColorD = System.Drawing.SystemColors.HotTrack
        Me.lblFnc21.PatternBorderColorA = System.Drawing.Color.DarkBlue
        Me.lblFnc21.PatternBorderColorB = System.Drawing.Color.DarkBlue
        Me.lblFnc21.PatternBorderColorC = System.Drawing.Color.DarkBlue
        Me.lblFnc21.PatternBorderColorD = System.Drawing.Color.DarkBlue
        Me.lblFnc21.PatternCornerSizeA = 1.0!
        Me.lblFnc21.PatternForeColorA = System.Drawing.Color.WhiteSmoke
        Me.lblFnc21.Size = New System.Drawing.Size(72, 18)
        Me.lblFnc21.TabIndex = 78
        Me.lblFnc21.Text = "Ctrl+Enter"
        Me.lblFnc21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFnc02
        '
        Me.lblFnc02.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblFnc02.BackColor = System.Drawing.Color.Transparent
        Me.lblFnc02.Enabled = False
        Me.lblFnc02.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFnc02.ForeColor = System.Drawing.Color.Navy
        Me.lblFnc02.IsDefaultTitleLabel = False
        Me.lblFnc02.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.[Pattern]
        Me.lblFnc02.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
        Me.lblFnc02.Location = New System.Drawing.Point(84, 6)
        Me.lblFnc02.Name = "lblFnc02"
        Me.lblFnc02.Padding = New System.Windows.Forms.Padding(1)
        Me.lblFnc02.PatternBackColorA = System.Drawing.Color.LightSkyBlue
        Me.lblFnc02.PatternBackColorB = System.Drawing.SystemColors.Highlight
        Me.lblFnc02.PatternBackColorC = System.Drawing.Color.DodgerBlue
        Me.lblFnc02.PatternBackColorD = System.Drawing.SystemColors.HotTrack
        Me.lblFnc02.PatternBorderColorA = System.Drawing.Color.DarkBlue
        Me.lblFnc02.PatternBorderColorB = System.Drawing.Color.DarkBlue
        Me.lblFnc02.PatternBorderColorC = System.Drawing.Color.DarkBlue
        Me.lblFnc02.PatternBorderColorD = System.Drawing.Color.DarkBlue
        Me.lblFnc02.PatternCornerSizeA = 1.0!
        Me.lblFnc02.PatternForeColorA = System.Drawing.Color.WhiteSmoke
        Me.lblFnc02.Size = New System.Drawing.Size(72, 18)
        Me.lblFnc02.TabIndex = 55
        Me.lblFnc02.Text = "Ｆ２"
        Me.lblFnc02.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFnc03
        '
        Me.lblFnc03.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblFnc03.BackColor = System.Drawing.Color.Transparent
        Me.lblFnc03.Enabled = False
        Me.lblFnc03.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFnc03.ForeColor = System.Drawing.Color.Navy
        Me.lblFnc03.IsDefaultTitleLabel = False
        Me.lblFnc03.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.[Pattern]
        Me.lblFnc03.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
        Me.lblFnc03.Location = New System.Drawing.Point(158, 6)
        Me.lblFnc03.Name = "lblFnc03"
        Me.lblFnc03.Padding = New System.Windows.Forms.Padding(1)
        Me.lblFnc03.PatternBackColorA = System.Drawing.Color.LightSkyBlue
        Me.lblFnc03.PatternBackColorB = System.Drawing.SystemColors.Highlight
        Me.lblFnc03.PatternBackColorC = System.Drawing.Color.DodgerBlue
        Me.lblFnc03.PatternBackColorD = System.Drawing.SystemColors.HotTrack
        Me.lblFnc03.PatternBorderColorA = System.Drawing.Color.DarkBlue
        Me.lblFnc03.PatternBorderColorB = System.Drawing.Color.DarkBlue
        Me.lblFnc03.PatternBorderColorC = System.Drawing.Color.DarkBlue
        Me.lblFnc03.PatternBorderColorD = System.Drawing.Color.DarkBlue
        Me.lblFnc03.PatternCornerSizeA = 1.0!
        Me.lblFnc03.PatternForeColorA = System.Drawing.Color.WhiteSmoke
        Me.lblFnc03.Size = New System.Drawing.Size(72, 18)
        Me.lblFnc03.TabIndex = 56
        Me.lblFnc03.Text = "Ｆ３"
        Me.lblFnc03.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFnc05
        '
        Me.lblFnc05.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblFnc05.BackColor = System.Drawing.Color.Transparent
        Me.lblFnc05.Enabled = False
        Me.lblFnc05.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFnc05.ForeColor = System.Drawing.Color.Navy
        Me.lblFnc05.IsDefaultTitleLabel = False
        Me.lblFnc05.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.[Pattern]
        Me.lblFnc05.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
        Me.lblFnc05.Location = New System.Drawing.Point(311, 6)
        Me.lblFnc05.Name = "lblFnc05"
        Me.lblFnc05.Padding = New System.Windows.Forms.Padding(1)
        Me.lblFnc05.PatternBackColorA = System.Drawing.Color.LightSkyBlue
        Me.lblFnc05.PatternBackColorB = System.Drawing.SystemColors.Highlight
        Me.lblFnc05.PatternBackColorC = System.Drawing.Color.DodgerBlue
        Me.lblFnc05.PatternBackColorD = System.Drawing.SystemColors.HotTrack
        Me.lblFnc05.PatternBorderColorA = System.Drawing.Color.DarkBlue
        Me.lblFnc05.PatternBorderColorB = System.Drawing.Color.DarkBlue
        Me.lblFnc05.PatternBorderColorC = System.Drawing.Color.DarkBlue
        Me.lblFnc05.PatternBorderColorD = System.Drawing.Color.DarkBlue
        Me.lblFnc05.PatternCornerSizeA = 1.0!
        Me.lblFnc05.PatternForeColorA = System.Drawing.Color.WhiteSmoke
        Me.lblFnc05.Size = New System.Drawing.Size(72, 18)
        Me.lblFnc05.TabIndex = 58
        Me.lblFnc05.Text = "Ｆ５"
        Me.lblFnc05.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFnc04
        '
        Me.lblFnc04.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblFnc04.BackColor = System.Drawing.Color.Transparent
        Me.lblFnc04.Enabled = False
        Me.lblFnc04.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFnc04.ForeColor = System.Drawing.Color.Navy
        Me.lblFnc04.IsDefaultTitleLabel = False
        Me.lblFnc04.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.[Pattern]
        Me.lblFnc04.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
        Me.lblFnc04.Location = New System.Drawing.Point(232, 6)
        Me.lblFnc04.Name = "lblFnc04"
        Me.lblFnc04.Padding = New System.Windows.Forms.Padding(1)
        Me.lblFnc04.PatternBackColorA = System.Drawing.Color.LightSkyBlue
        Me.lblFnc04.PatternBackColorB = System.Drawing.SystemColors.Highlight
        Me.lblFnc04.PatternBackColorC = System.Drawing.Color.DodgerBlue
        Me.lblFnc04.PatternBackColorD = System.Drawing.SystemColors.HotTrack
        Me.lblFnc04.PatternBorderColorA = System.Drawing.Color.DarkBlue
        Me.lblFnc04.PatternBorderColorB = System.Drawing.Color.DarkBlue
        Me.lblFnc04.PatternBorderColorC = System.Drawing.Color.DarkBlue
        Me.lblFnc04.PatternBorderColorD = System.Drawing.Color.DarkBlue
        Me.lblFnc04.PatternCornerSizeA = 1.0!
        Me.lblFnc04.PatternForeColorA = System.Drawing.Color.WhiteSmoke
        Me.lblFnc04.Size = New System.Drawing.Size(72, 18)
        Me.lblFnc04.TabIndex = 57
        Me.lblFnc04.Text = "Ｆ４"
        Me.lblFnc04.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFnc01
        '
        Me.lblFnc01.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblFnc01.BackColor = System.Drawing.Color.Transparent
        Me.lblFnc01.Enabled = False
        Me.lblFnc01.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFnc01.IsDefaultTitleLabel = False
        Me.lblFnc01.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.[Pattern]
        Me.lblFnc01.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
        Me.lblFnc01.Location = New System.Drawing.Point(10, 6)
        Me.lblFnc01.Name = "lblFnc01"
        Me.lblFnc01.Padding = New System.Windows.Forms.Padding(1)
        Me.lblFnc01.PatternBackColorA = System.Drawing.Color.LightSkyBlue
        Me.lblFnc01.PatternBackColorB = System.Drawing.SystemColors.Highlight
        Me.lblFnc01.PatternBackColorC = System.Drawing.Color.DodgerBlue
        Me.lblFnc01.PatternBackColorD = System.Drawing.SystemColors.HotTrack
        Me.lblFnc01.PatternBorderColorA = System.Drawing.Color.DarkBlue
        Me.lblFnc01.PatternBorderColorB = System.Drawing.Color.DarkBlue
        Me.lblFnc01.PatternBorderColorC = System.Drawing.Color.DarkBlue
        Me.lblFnc01.PatternBorderColorD = System.Drawing.Color.DarkBlue
        Me.lblFnc01.PatternCornerSizeA = 1.0!
        Me.lblFnc01.PatternForeColorA = System.Drawing.Color.White
        Me.lblFnc01.Size = New System.Drawing.Size(72, 18)
        Me.lblFnc01.TabIndex = 54
        Me.lblFnc01.Text = "Ｆ１"
        Me.lblFnc01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFnc06
        '
        Me.lblFnc06.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblFnc06.BackColor = System.Drawing.Color.Transparent
        Me.lblFnc06.Enabled = False
        Me.lblFnc06.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFnc06.ForeColor = System.Drawing.Color.Navy
        Me.lblFnc06.IsDefaultTitleLabel = False
        Me.lblFnc06.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.[Pattern]
        Me.lblFnc06.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
        Me.lblFnc06.Location = New System.Drawing.Point(385, 6)
        Me.lblFnc06.Name = "lblFnc06"
        Me.lblFnc06.Padding = New System.Windows.Forms.Padding(1)
        Me.lblFnc06.PatternBackColorA = System.Drawing.Color.LightSkyBlue
        Me.lblFnc06.PatternBackColorB = System.Drawing.SystemColors.Highlight
        Me.lblFnc06.PatternBackColorC = System.Drawing.Color.DodgerBlue
        Me.lblFnc06.PatternBackColorD = System.Drawing.SystemColors.HotTrack
        Me.lblFnc06.PatternBorderColorA = System.Drawing.Color.DarkBlue
        Me.lblFnc06.PatternBorderColorB = System.Drawing.Color.DarkBlue
        Me.lblFnc06.PatternBorderColorC = System.Drawing.Color.DarkBlue
        Me.lblFnc06.PatternBorderColorD = System.Drawing.Color.DarkBlue
        Me.lblFnc06.PatternCornerSizeA = 1.0!
        Me.lblFnc06.PatternForeColorA = System.Drawing.Color.WhiteSmoke
        Me.lblFnc06.Size = New System.Drawing.Size(72, 18)
        Me.lblFnc06.TabIndex = 59
        Me.lblFnc06.Text = "Ｆ６"
        Me.lblFnc06.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFnc10
        '
        Me.lblFnc10.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblFnc10.BackColor = System.Drawing.Color.Transparent
        Me.lblFnc10.Enabled = False
        Me.lblFnc10.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFnc10.ForeColor = System.Drawing.Color.Navy
        Me.lblFnc10.IsDefaultTitleLabel = False
        Me.lblFnc10.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.[Pattern]
        Me.lblFnc10.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
        Me.lblFnc10.Location = New System.Drawing.Point(686, 6)
        Me.lblFnc10.Name = "lblFnc10"
        Me.lblFnc10.Padding = New System.Windows.Forms.Padding(1)
        Me.lblFnc10.PatternBackColorA = System.Drawing.Color.LightSkyBlue
        Me.lblFnc10.PatternBackColorB = System.Drawing.SystemColors.Highlight
        Me.lblFnc10.PatternBackColorC = System.Drawing.Color.DodgerBlue
        Me.lblFnc10.PatternBackColorD = System.Drawing.SystemColors.HotTrack
        Me.lblFnc10.PatternBorderColorA = System.Drawing.Color.DarkBlue
        Me.lblFnc10.PatternBorderColorB = System.Drawing.Color.DarkBlue
        Me.lblFnc10.PatternBorderColorC = System.Drawing.Color.DarkBlue
        Me.lblFnc10.PatternBorderColorD = System.Drawing.Color.DarkBlue
        Me.lblFnc10.PatternCornerSizeA = 1.0!
        Me.lblFnc10.PatternForeColorA = System.Drawing.Color.WhiteSmoke
        Me.lblFnc10.Size = New System.Drawing.Size(72, 18)
        Me.lblFnc10.TabIndex = 63
        Me.lblFnc10.Text = "Ｆ１０"
        Me.lblFnc10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFnc08
        '
        Me.lblFnc08.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblFnc08.BackColor = System.Drawing.Color.Transparent
        Me.lblFnc08.Enabled = False
        Me.lblFnc08.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFnc08.ForeColor = System.Drawing.Color.Navy
        Me.lblFnc08.IsDefaultTitleLabel = False
        Me.lblFnc08.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.[Pattern]
        Me.lblFnc08.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
        Me.lblFnc08.Location = New System.Drawing.Point(533, 6)
        Me.lblFnc08.Name = "lblFnc08"
        Me.lblFnc08.Padding = New System.Windows.Forms.Padding(1)
        Me.lblFnc08.PatternBackColorA = System.Drawing.Color.LightSkyBlue
        Me.lblFnc08.PatternBackColorB = System.Drawing.SystemColors.Highlight
        Me.lblFnc08.PatternBackColorC = System.Drawing.Color.DodgerBlue
        Me.lblFnc08.PatternBackColorD = System.Drawing.SystemColors.HotTrack
        Me.lblFnc08.PatternBorderColorA = System.Drawing.Color.DarkBlue
        Me.lblFnc08.PatternBorderColorB = System.Drawing.Color.DarkBlue
        Me.lblFnc08.PatternBorderColorC = System.Drawing.Color.DarkBlue
        Me.lblFnc08.PatternBorderColorD = System.Drawing.Color.DarkBlue
        Me.lblFnc08.PatternCornerSizeA = 1.0!
        Me.lblFnc08.PatternForeColorA = System.Drawing.Color.WhiteSmoke
        Me.lblFnc08.Size = New System.Drawing.Size(72, 18)
        Me.lblFnc08.TabIndex = 61
        Me.lblFnc08.Text = "Ｆ８"
        Me.lblFnc08.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFnc07
        '
        Me.lblFnc07.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblFnc07.BackColor = System.Drawing.Color.Transparent
        Me.lblFnc07.Enabled = False
        Me.lblFnc07.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFnc07.ForeColor = System.Drawing.Color.Navy
        Me.lblFnc07.IsDefaultTitleLabel = False
        Me.lblFnc07.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.[Pattern]
        Me.lblFnc07.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
        Me.lblFnc07.Location = New System.Drawing.Point(459, 6)
        Me.lblFnc07.Name = "lblFnc07"
        Me.lblFnc07.Padding = New System.Windows.Forms.Padding(1)
        Me.lblFnc07.PatternBackColorA = System.Drawing.Color.LightSkyBlue
        Me.lblFnc07.PatternBackColorB = System.Drawing.SystemColors.Highlight
        Me.lblFnc07.PatternBackColorC = System.Drawing.Color.DodgerBlue
        Me.lblFnc07.PatternBackColorD = System.Drawing.SystemColors.HotTrack
        Me.lblFnc07.PatternBorderColorA = System.Drawing.Color.DarkBlue
        Me.lblFnc07.PatternBorderColorB = System.Drawing.Color.DarkBlue
        Me.lblFnc07.PatternBorderColorC = System.Drawing.Color.DarkBlue
        Me.lblFnc07.PatternBorderColorD = System.Drawing.Color.DarkBlue
        Me.lblFnc07.PatternCornerSizeA = 1.0!
        Me.lblFnc07.PatternForeColorA = System.Drawing.Color.WhiteSmoke
        Me.lblFnc07.Size = New System.Drawing.Size(72, 18)
        Me.lblFnc07.TabIndex = 60
        Me.lblFnc07.Text = "Ｆ７"
        Me.lblFnc07.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFnc11
        '
        Me.lblFnc11.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblFnc11.BackColor = System.Drawing.Color.Transparent
        Me.lblFnc11.Enabled = False
        Me.lblFnc11.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFnc11.ForeColor = System.Drawing.Color.Navy
        Me.lblFnc11.IsDefaultTitleLabel = False
        Me.lblFnc11.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.[Pattern]
        Me.lblFnc11.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
        Me.lblFnc11.Location = New System.Drawing.Point(760, 6)
        Me.lblFnc11.Name = "lblFnc11"
        Me.lblFnc11.Padding = New System.Windows.Forms.Padding(1)
        Me.lblFnc11.PatternBackColorA = System.Drawing.Color.LightSkyBlue
        Me.lblFnc11.PatternBackColorB = System.Drawing.SystemColors.Highlight
        Me.lblFnc11.PatternBackColorC = System.Drawing.Color.DodgerBlue
        Me.lblFnc11.PatternBackColorD = System.Drawing.SystemColors.HotTrack
        Me.lblFnc11.PatternBorderColorA = System.Drawing.Color.DarkBlue
        Me.lblFnc11.PatternBorderColorB = System.Drawing.Color.DarkBlue
        Me.lblFnc11.PatternBorderColorC = System.Drawing.Color.DarkBlue
        Me.lblFnc11.PatternBorderColorD = System.Drawing.Color.DarkBlue
        Me.lblFnc11.PatternCornerSizeA = 1.0!
        Me.lblFnc11.PatternForeColorA = System.Drawing.Color.WhiteSmoke
        Me.lblFnc11.Size = New System.Drawing.Size(72, 18)
        Me.lblFnc11.TabIndex = 64
        Me.lblFnc11.Text = "Ｆ１１"
        Me.lblFnc11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFnc09
        '
        Me.lblFnc09.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblFnc09.BackColor = System.Drawing.Color.Transparent
        Me.lblFnc09.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFnc09.ForeColor = System.Drawing.Color.Navy
        Me.lblFnc09.IsDefaultTitleLabel = False
        Me.lblFnc09.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.[Pattern]
        Me.lblFnc09.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
        Me.lblFnc09.Location = New System.Drawing.Point(612, 6)
        Me.lblFnc09.Name = "lblFnc09"
        Me.lblFnc09.Padding = New System.Windows.Forms.Padding(1)
        Me.lblFnc09.PatternBackColorA = System.Drawing.Color.LightSkyBlue
        Me.lblFnc09.PatternBackColorB = System.Drawing.SystemColors.Highlight
        Me.lblFnc09.PatternBackColorC = System.Drawing.Color.DodgerBlue
        Me.lblFnc09.PatternBackColorD = System.Drawing.SystemColors.HotTrack
        Me.lblFnc09.PatternBorderColorA = System.Drawing.Color.DarkBlue
        Me.lblFnc09.PatternBorderColorB = System.Drawing.Color.DarkBlue
        Me.lblFnc09.PatternBorderColorC = System.Drawing.Color.DarkBlue
        Me.lblFnc09.PatternBorderColorD = System.Drawing.Color.DarkBlue
        Me.lblFnc09.PatternCornerSizeA = 1.0!
        Me.lblFnc09.PatternForeColorA = System.Drawing.Color.WhiteSmoke
        Me.lblFnc09.Size = New System.Drawing.Size(72, 18)
        Me.lblFnc09.TabIndex = 62
        Me.lblFnc09.Text = "Ｆ９"
        Me.lblFnc09.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFnc12
        '
        Me.lblFnc12.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblFnc12.BackColor = System.Drawing.Color.Transparent
        Me.lblFnc12.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFnc12.ForeColor = System.Drawing.Color.Navy
        Me.lblFnc12.IsDefaultTitleLabel = False
        Me.lblFnc12.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.[Pattern]
        Me.lblFnc12.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
        Me.lblFnc12.Location = New System.Drawing.Point(834, 6)
        Me.lblFnc12.Name = "lblFnc12"
        Me.lblFnc12.Padding = New System.Windows.Forms.Padding(1)
        Me.lblFnc12.PatternBackColorA = System.Drawing.Color.LightSkyBlue
        Me.lblFnc12.PatternBackColorB = System.Drawing.SystemColors.Highlight
        Me.lblFnc12.PatternBackColorC = System.Drawing.Color.DodgerBlue
        Me.lblFnc12.PatternBackColorD = System.Drawing.SystemColors.HotTrack
        Me.lblFnc12.PatternBorderColorA = System.Drawing.Color.DarkBlue
        Me.lblFnc12.PatternBorderColorB = System.Drawing.Color.DarkBlue
        Me.lblFnc12.PatternBorderColorC = System.Drawing.Color.DarkBlue
        Me.lblFnc12.PatternBorderColorD = System.Drawing.Color.DarkBlue
        Me.lblFnc12.PatternCornerSizeA = 1.0!
        Me.lblFnc12.PatternForeColorA = System.Drawing.Color.WhiteSmoke
        Me.lblFnc12.Size = New System.Drawing.Size(72, 18)
        Me.lblFnc12.TabIndex = 65
        Me.lblFnc12.Text = "Ｆ１２"
        Me.lblFnc12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlButtons
        '
        Me.pnlButtons.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlButtons.BorderStyleEx = DravaLia.Forms.PanelExBase.BorderStyleList.[Single]
        Me.pnlButtons.Controls.Add(Me.btnFnc21)
        Me.pnlButtons.Controls.Add(Me.lblFnc21)
        Me.pnlButtons.Controls.Add(Me.btnFnc02)
        Me.pnlButtons.Controls.Add(Me.btnFnc03)
        Me.pnlButtons.Controls.Add(Me.btnFnc05)
        Me.pnlButtons.Controls.Add(Me.btnFnc04)
        Me.pnlButtons.Controls.Add(Me.btnFnc01)
        Me.pnlButtons.Controls.Add(Me.btnFnc06)
        Me.pnlButtons.Controls.Add(Me.btnFnc10)
        Me.pnlButtons.Controls.Add(Me.btnFnc08)
        Me.pnlButtons.Controls.Add(Me.btnFnc07)
        Me.pnlButtons.Controls.Add(Me.btnFnc11)
        Me.pnlButtons.Controls.Add(Me.btnFnc09)
        Me.pnlButtons.Controls.Add(Me.btnFnc12)
        Me.pnlButtons.Controls.Add(Me.lblFnc12)
        Me.pnlButtons.Controls.Add(Me.lblFnc11)
        Me.pnlButtons.Controls.Add(Me.lblFnc10)
        Me.pnlButtons.Controls.Add(Me.lblFnc09)
        Me.pnlButtons.Controls.Add(Me.lblFnc08)
        Me.pnlButtons.Controls.Add(Me.lblFnc07)
        Me.pnlButtons.Controls.Add(Me.lblFnc06)
        Me.pnlButtons.Controls.Add(Me.lblFnc05)
        Me.pnlButtons.Controls.Add(Me.lblFnc04)
        Me.pnlButtons.Controls.Add(Me.lblFnc03)
        Me.pnlButtons.Controls.Add(Me.lblFnc02)
        Me.pnlButtons.Controls.Add(Me.lblFnc01)
        Me.pnlButtons.Location = New System.Drawing.Point(7, 598)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlButtons.Size = New System.Drawing.Size(995, 64)
        Me.pnlButtons.TabIndex = 57
        '
        'btnFnc21
        '
        Me.btnFnc21.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnFnc21.ClickWaitAction = DravaLia.Forms.ButtonExBase.ClickWaitActions.WaitCursor
        Me.btnFnc21.Enabled = False
        LinkControlSetteing1.LinkControl = Me.lblFnc21
        Me.btnFnc21.LinkControl.Add(LinkControlSetteing1)
        Me.btnFnc21.Location = New System.Drawing.Point(912, 24)
        Me.btnFnc21.Margin = New System.Windows.Forms.Padding(1, 2, 1, 1)
        Me.btnFnc21.Name = "btnFnc21"
        Me.btnFnc21.OnClickCtrlKey = True
        Me.btnFnc21.OnClickKey = DravaLia.Forms.ButtonExBase.OnClickKeys.Enter
        Me.btnFnc21.Size = New System.Drawing.Size(74, 35)
        Me.btnFnc21.TabIndex = 13
        Me.btnFnc21.UseVisualStyleBackColor = True
        '
        'btnFnc02
        '
        Me.btnFnc02.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnFnc02.ClickWaitAction = DravaLia.Forms.ButtonExBase.ClickWaitActions.WaitCursor
        Me.btnFnc02.Enabled = False
        LinkControlSetteing2.LinkControl = Me.lblFnc02
        Me.btnFnc02.LinkControl.Add(LinkControlSetteing2)
        Me.btnFnc02.Location = New System.Drawing.Point(83, 24)
        Me.btnFnc02.Margin = New System.Windows.Forms.Padding(1, 2, 1, 1)
        Me.btnFnc02.Name = "btnFnc02"
        Me.btnFnc02.OnClickKey = DravaLia.Forms.ButtonExBase.OnClickKeys.F2
        Me.btnFnc02.Size = New System.Drawing.Size(74, 35)
        Me.btnFnc02.TabIndex = 1
        Me.btnFnc02.UseVisualStyleBackColor = True
        '
        'btnFnc03
        '
        Me.btnFnc03.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnFnc03.ClickWaitAction = DravaLia.Forms.ButtonExBase.ClickWaitActions.WaitCursor
        Me.btnFnc03.Enabled = False
        LinkControlSetteing3.LinkControl = Me.lblFnc03
        Me.btnFnc03.LinkControl.Add(LinkControlSetteing3)
        Me.btnFnc03.Location = New System.Drawing.Point(157, 24)
        Me.btnFnc03.Margin = New System.Windows.Forms.Padding(1, 2, 1, 1)
        Me.btnFnc03.Name = "btnFnc03"
        Me.btnFnc03.OnClickKey = DravaLia.Forms.ButtonExBase.OnClickKeys.F3
        Me.btnFnc03.Size = New System.Drawing.Size(74, 35)
        Me.btnFnc03.TabIndex = 2
        Me.btnFnc03.UseVisualStyleBackColor = True
        '
        'btnFnc05
        '
        Me.btnFnc05.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnFnc05.ClickWaitAction = DravaLia.Forms.ButtonExBase.ClickWaitActions.WaitCursor
        Me.btnFnc05.Enabled = False
        LinkControlSetteing4.LinkControl = Me.lblFnc05
        Me.btnFnc05.LinkControl.Add(LinkControlSetteing4)
        Me.btnFnc05.Location = New System.Drawing.Point(310, 24)
        Me.btnFnc05.Margin = New System.Windows.Forms.Padding(1, 2, 1, 1)
        Me.btnFnc05.Name = "btnFnc05"
        Me.btnFnc05.OnClickKey = DravaLia.Forms.ButtonExBase.OnClickKeys.F5
        Me.btnFnc05.Size = New System.Drawing.Size(74, 35)
        Me.btnFnc05.TabIndex = 4
        Me.btnFnc05.UseVisualStyleBackColor = True
        '
        'btnFnc04
        '
        Me.btnFnc04.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnFnc04.ClickWaitAction = DravaLia.Forms.ButtonExBase.ClickWaitActions.WaitCursor
        Me.btnFnc04.Enabled = False
        LinkControlSetteing5.LinkControl = Me.lblFnc04
        Me.btnFnc04.LinkControl.Add(LinkControlSetteing5)
        Me.btnFnc04.Location = New System.Drawing.Point(231, 24)
        Me.btnFnc04.Margin = New System.Windows.Forms.Padding(1, 2, 1, 1)
        Me.btnFnc04.Name = "btnFnc04"
        Me.btnFnc04.OnClickKey = DravaLia.Forms.ButtonExBase.OnClickKeys.F4
        Me.btnFnc04.Size = New System.Drawing.Size(74, 35)
        Me.btnFnc04.TabIndex = 3
        Me.btnFnc04.UseVisualStyleBackColor = True
        '
        'btnFnc01
        '
        Me.btnFnc01.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnFnc01.ClickWaitAction = DravaLia.Forms.ButtonExBase.ClickWaitActions.WaitCursor
        Me.btnFnc01.Enabled = False
        LinkControlSetteing6.LinkControl = Me.lblFnc01
        Me.btnFnc01.LinkControl.Add(LinkControlSetteing6)
        Me.btnFnc01.Location = New System.Drawing.Point(9, 24)
        Me.btnFnc01.Margin = New System.Windows.Forms.Padding(1, 2, 1, 1)
        Me.btnFnc01.Name = "btnFnc01"
        Me.btnFnc01.OnClickKey = DravaLia.Forms.ButtonExBase.OnClickKeys.F1
        Me.btnFnc01.Size = New System.Drawing.Size(74, 35)
        Me.btnFnc01.TabIndex = 0
        Me.btnFnc01.UseVisualStyleBackColor = True
        '
        'btnFnc06
        '
        Me.btnFnc06.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnFnc06.ClickWaitAction = DravaLia.Forms.ButtonExBase.ClickWaitActions.WaitCursor
        Me.btnFnc06.Enabled = False
        LinkControlSetteing7.LinkControl = Me.lblFnc06
        Me.btnFnc06.LinkControl.Add(LinkControlSetteing7)
        Me.btnFnc06.Location = New System.Drawing.Point(384, 24)
        Me.btnFnc06.Margin = New System.Windows.Forms.Padding(1, 2, 1, 1)
        Me.btnFnc06.Name = "btnFnc06"
        Me.btnFnc06.OnClickKey = DravaLia.Forms.ButtonExBase.OnClickKeys.F6
        Me.btnFnc06.Size = New System.Drawing.Size(74, 35)
        Me.btnFnc06.TabIndex = 5
        Me.btnFnc06.UseVisualStyleBackColor = True
        '
        'btnFnc10
        '
        Me.btnFnc10.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnFnc10.ClickWaitAction = DravaLia.Forms.ButtonExBase.ClickWaitActions.WaitCursor
        Me.btnFnc10.Enabled = False
        LinkControlSetteing8.LinkControl = Me.lblFnc10
        Me.btnFnc10.LinkControl.Add(LinkControlSetteing8)
        Me.btnFnc10.Location = New System.Drawing.Point(685, 24)
        Me.btnFnc10.Margin = New System.Windows.Forms.Padding(1, 2, 1, 1)
        Me.btnFnc10.Name = "btnFnc10"
        Me.btnFnc10.OnClickKey = DravaLia.Forms.ButtonExBase.OnClickKeys.F10
        Me.btnFnc10.Size = New System.Drawing.Size(74, 35)
        Me.btnFnc10.TabIndex = 10
        Me.btnFnc10.UseVisualStyleBackColor = True
        '
        'btnFnc08
        '
        Me.btnFnc08.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnFnc08.ClickWaitAction = DravaLia.Forms.ButtonExBase.ClickWaitActions.WaitCursor
        Me.btnFnc08.Enabled = False
        LinkControlSetteing9.LinkControl = Me.lblFnc08
        Me.btnFnc08.LinkControl.Add(LinkControlSetteing9)
        Me.btnFnc08.Location = New System.Drawing.Point(532, 24)
        Me.btnFnc08.Margin = New System.Windows.Forms.Padding(1, 2, 1, 1)
        Me.btnFnc08.Name = "btnFnc08"
        Me.btnFnc08.OnClickKey = DravaLia.Forms.ButtonExBase.OnClickKeys.F8
        Me.btnFnc08.Size = New System.Drawing.Size(74, 35)
        Me.btnFnc08.TabIndex = 8
        Me.btnFnc08.UseVisualStyleBackColor = True
        '
        'btnFnc07
        '
        Me.btnFnc07.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnFnc07.ClickWaitAction = DravaLia.Forms.ButtonExBase.ClickWaitActions.WaitCursor
        Me.btnFnc07.Enabled = False
        LinkControlSetteing10.LinkControl = Me.lblFnc07
        Me.btnFnc07.LinkControl.Add(LinkControlSetteing10)
        Me.btnFnc07.Location = New System.Drawing.Point(458, 24)
        Me.btnFnc07.Margin = New System.Windows.Forms.Padding(1, 2, 1, 1)
        Me.btnFnc07.Name = "btnFnc07"
        Me.btnFnc07.OnClickKey = DravaLia.Forms.ButtonExBase.OnClickKeys.F7
        Me.btnFnc07.Size = New System.Drawing.Size(74, 35)
        Me.btnFnc07.TabIndex = 7
        Me.btnFnc07.UseVisualStyleBackColor = True
        '
        'btnFnc11
        '
        Me.btnFnc11.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnFnc11.ClickWaitAction = DravaLia.Forms.ButtonExBase.ClickWaitActions.WaitCursor
        Me.btnFnc11.Enabled = False
        LinkControlSetteing11.LinkControl = Me.lblFnc11
        Me.btnFnc11.LinkControl.Add(LinkControlSetteing11)
        Me.btnFnc11.Location = New System.Drawing.Point(759, 24)
        Me.btnFnc11.Margin = New System.Windows.Forms.Padding(1, 2, 1, 1)
        Me.btnFnc11.Name = "btnFnc11"
        Me.btnFnc11.OnClickKey = DravaLia.Forms.ButtonExBase.OnClickKeys.F11
        Me.btnFnc11.Size = New System.Drawing.Size(74, 35)
        Me.btnFnc11.TabIndex = 11
        Me.btnFnc11.UseVisualStyleBackColor = True
        '
        'btnFnc09
        '
        Me.btnFnc09.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnFnc09.ClickWaitAction = DravaLia.Forms.ButtonExBase.ClickWaitActions.WaitCursor
        Me.btnFnc09.IsClearButton = True
        LinkControlSetteing12.LinkControl = Me.lblFnc09
        Me.btnFnc09.LinkControl.Add(LinkControlSetteing12)
        Me.btnFnc09.Location = New System.Drawing.Point(611, 24)
        Me.btnFnc09.Margin = New System.Windows.Forms.Padding(1, 2, 1, 1)
        Me.btnFnc09.Name = "btnFnc09"
        Me.btnFnc09.OnClickKey = DravaLia.Forms.ButtonExBase.OnClickKeys.F9
        Me.btnFnc09.Size = New System.Drawing.Size(74, 35)
        Me.btnFnc09.TabIndex = 9
        Me.btnFnc09.Text = "クリア"
        Me.btnFnc09.UseVisualStyleBackColor = True
        '
        'btnFnc12
        '
        Me.btnFnc12.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnFnc12.ClickWaitAction = DravaLia.Forms.ButtonExBase.ClickWaitActions.WaitCursor
        Me.btnFnc12.IsExitButton = True
        LinkControlSetteing13.LinkControl = Me.lblFnc12
        Me.btnFnc12.LinkControl.Add(LinkControlSetteing13)
        Me.btnFnc12.Location = New System.Drawing.Point(833, 24)
        Me.btnFnc12.Margin = New System.Windows.Forms.Padding(1, 2, 1, 1)
        Me.btnFnc12.Name = "btnFnc12"
        Me.btnFnc12.OnClickKey = DravaLia.Forms.ButtonExBase.OnClickKeys.F12
        Me.btnFnc12.Size = New System.Drawing.Size(74, 35)
        Me.btnFnc12.TabIndex = 12
        Me.btnFnc12.Text = "終了"
        Me.btnFnc12.UseVisualStyleBackColor = True
        '
        'rasMenuInfo
        '
        Me.rasMenuInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rasMenuInfo.BorderColor = System.Drawing.Color.PowderBlue
        Me.rasMenuInfo.BorderWidth = 3
        Me.rasMenuInfo.Location = New System.Drawing.Point(563, 11)
        Me.rasMenuInfo.Name = "rasMenuInfo"
        Me.rasMenuInfo.Size = New System.Drawing.Size(431, 44)
        '
        'lblTest1
        '
        Me.lblTest1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTest1.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.[Pattern]
        Me.lblTest1.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
        Me.lblTest1.Location = New System.Drawing.Point(639, 457)
        Me.lblTest1.Name = "lblTest1"
        Me.lblTest1.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblTest1.PatternBackColorA = System.Drawing.Color.LightCyan
        Me.lblTest1.PatternBackColorB = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblTest1.PatternBackColorC = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblTest1.PatternBackColorD = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblTest1.PatternBorderColorA = System.Drawing.Color.DodgerBlue
        Me.lblTest1.PatternBorderColorB = System.Drawing.Color.DodgerBlue
        Me.lblTest1.PatternBorderColorC = System.Drawing.Color.DodgerBlue
        Me.lblTest1.PatternBorderColorD = System.Drawing.Color.DodgerBlue
        Me.lblTest1.PatternForeColorA = System.Drawing.Color.MediumBlue
        Me.lblTest1.PatternForeColorB = System.Drawing.Color.MediumBlue
        Me.lblTest1.PatternForeColorC = System.Drawing.Color.MediumBlue
        Me.lblTest1.Size = New System.Drawing.Size(170, 23)
        Me.lblTest1.TabIndex = 62
        Me.lblTest1.Text = "任意入力項目"
        Me.lblTest1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTest1.Visible = False
        '
        'lblTest2
        '
        Me.lblTest2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTest2.IsDefaultTitleLabel = False
        Me.lblTest2.IsMustTitleLabel = True
        Me.lblTest2.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.[Pattern]
        Me.lblTest2.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
        Me.lblTest2.Location = New System.Drawing.Point(638, 498)
        Me.lblTest2.Name = "lblTest2"
        Me.lblTest2.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblTest2.PatternBackColorA = System.Drawing.Color.SkyBlue
        Me.lblTest2.PatternBackColorB = System.Drawing.Color.DodgerBlue
        Me.lblTest2.PatternBackColorC = System.Drawing.Color.DodgerBlue
        Me.lblTest2.PatternBackColorD = System.Drawing.Color.DodgerBlue
        Me.lblTest2.PatternBorderColorA = System.Drawing.SystemColors.HotTrack
        Me.lblTest2.PatternBorderColorB = System.Drawing.Color.MediumBlue
        Me.lblTest2.PatternBorderColorC = System.Drawing.Color.MediumBlue
        Me.lblTest2.PatternBorderColorD = System.Drawing.Color.MediumBlue
        Me.lblTest2.PatternForeColorA = System.Drawing.Color.White
        Me.lblTest2.Size = New System.Drawing.Size(170, 23)
        Me.lblTest2.TabIndex = 63
        Me.lblTest2.Text = "必須入力項目"
        Me.lblTest2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTest2.Visible = False
        '
        'lblTest3
        '
        Me.lblTest3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTest3.IsDefaultTitleLabel = False
        Me.lblTest3.IsNamesLabel = True
        Me.lblTest3.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.[Pattern]
        Me.lblTest3.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
        Me.lblTest3.Location = New System.Drawing.Point(638, 544)
        Me.lblTest3.Name = "lblTest3"
        Me.lblTest3.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblTest3.PatternBackColorA = System.Drawing.Color.Linen
        Me.lblTest3.PatternBackColorB = System.Drawing.Color.Bisque
        Me.lblTest3.PatternBackColorC = System.Drawing.Color.Bisque
        Me.lblTest3.PatternBackColorD = System.Drawing.Color.Bisque
        Me.lblTest3.PatternBorderColorA = System.Drawing.Color.Orange
        Me.lblTest3.PatternBorderColorB = System.Drawing.Color.DarkOrange
        Me.lblTest3.PatternBorderColorC = System.Drawing.Color.DarkOrange
        Me.lblTest3.PatternBorderColorD = System.Drawing.Color.DarkOrange
        Me.lblTest3.PatternForeColorA = System.Drawing.Color.DarkSlateBlue
        Me.lblTest3.PatternForeColorB = System.Drawing.Color.DarkSlateBlue
        Me.lblTest3.PatternForeColorC = System.Drawing.Color.DarkSlateBlue
        Me.lblTest3.Size = New System.Drawing.Size(170, 23)
        Me.lblTest3.TabIndex = 68
        Me.lblTest3.Text = "名前表示用項目"
        Me.lblTest3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTest3.Visible = False
        '
        'pnlInfo
        '
        Me.pnlInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlInfo.Controls.Add(Me.lblConfirm)
        Me.pnlInfo.Controls.Add(Me.lblSearchInfo1)
        Me.pnlInfo.Controls.Add(Me.lblSearchInfo2)
        Me.pnlInfo.Controls.Add(Me.lblOpeInfo99)
        Me.pnlInfo.Controls.Add(Me.lblFootInfo11)
        Me.pnlInfo.Controls.Add(Me.lblFootInfo22)
        Me.pnlInfo.Controls.Add(Me.lblOpeInfoRect99)
        Me.pnlInfo.Location = New System.Drawing.Point(812, 3)
        Me.pnlInfo.Name = "pnlInfo"
        Me.pnlInfo.Size = New System.Drawing.Size(194, 590)
        Me.pnlInfo.TabIndex = 69
        '
        'lblConfirm
        '
        Me.lblConfirm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblConfirm.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblConfirm.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblConfirm.IsDefaultTitleLabel = False
        Me.lblConfirm.Location = New System.Drawing.Point(11, 393)
        Me.lblConfirm.Name = "lblConfirm"
        Me.lblConfirm.PatternForeColorA = System.Drawing.SystemColors.HotTrack
        Me.lblConfirm.PatternForeColorB = System.Drawing.SystemColors.HotTrack
        Me.lblConfirm.PatternForeColorC = System.Drawing.SystemColors.HotTrack
        Me.lblConfirm.Size = New System.Drawing.Size(173, 59)
        Me.lblConfirm.TabIndex = 80
        Me.lblConfirm.Text = "※取込状態が「要確認」の場合、お届け先郵便番号と住所が一致しません。確認後発行してください。"
        Me.lblConfirm.Visible = False
        '
        'lblSearchInfo1
        '
        Me.lblSearchInfo1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSearchInfo1.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSearchInfo1.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.[Pattern]
        Me.lblSearchInfo1.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
        Me.lblSearchInfo1.Location = New System.Drawing.Point(10, 455)
        Me.lblSearchInfo1.Name = "lblSearchInfo1"
        Me.lblSearchInfo1.PatternBackColorA = System.Drawing.Color.LightCyan
        Me.lblSearchInfo1.PatternBackColorB = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblSearchInfo1.PatternBackColorC = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblSearchInfo1.PatternBackColorD = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblSearchInfo1.PatternBorderColorA = System.Drawing.Color.DodgerBlue
        Me.lblSearchInfo1.PatternBorderColorB = System.Drawing.Color.DodgerBlue
        Me.lblSearchInfo1.PatternBorderColorC = System.Drawing.Color.DodgerBlue
        Me.lblSearchInfo1.PatternBorderColorD = System.Drawing.Color.DodgerBlue
        Me.lblSearchInfo1.PatternForeColorA = System.Drawing.Color.White
        Me.lblSearchInfo1.ShowSearchIcon = True
        Me.lblSearchInfo1.Size = New System.Drawing.Size(51, 18)
        Me.lblSearchInfo1.TabIndex = 78
        Me.lblSearchInfo1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSearchInfo2
        '
        Me.lblSearchInfo2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSearchInfo2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSearchInfo2.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblSearchInfo2.IsDefaultTitleLabel = False
        Me.lblSearchInfo2.Location = New System.Drawing.Point(11, 477)
        Me.lblSearchInfo2.Name = "lblSearchInfo2"
        Me.lblSearchInfo2.PatternForeColorA = System.Drawing.SystemColors.HotTrack
        Me.lblSearchInfo2.PatternForeColorB = System.Drawing.SystemColors.HotTrack
        Me.lblSearchInfo2.PatternForeColorC = System.Drawing.SystemColors.HotTrack
        Me.lblSearchInfo2.Size = New System.Drawing.Size(173, 32)
        Me.lblSearchInfo2.TabIndex = 79
        Me.lblSearchInfo2.Text = "※Ctrl+F 簡易検索画面が起動します。"
        '
        'lblOpeInfo99
        '
        Me.lblOpeInfo99.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOpeInfo99.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblOpeInfo99.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblOpeInfo99.IsDefaultTitleLabel = False
        Me.lblOpeInfo99.Location = New System.Drawing.Point(11, 13)
        Me.lblOpeInfo99.Name = "lblOpeInfo99"
        Me.lblOpeInfo99.Size = New System.Drawing.Size(173, 22)
        Me.lblOpeInfo99.TabIndex = 70
        Me.lblOpeInfo99.Text = "＜操作手順＞"
        '
        'lblFootInfo11
        '
        Me.lblFootInfo11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFootInfo11.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFootInfo11.IsDefaultTitleLabel = False
        Me.lblFootInfo11.IsMustTitleLabel = True
        Me.lblFootInfo11.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.[Pattern]
        Me.lblFootInfo11.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
        Me.lblFootInfo11.Location = New System.Drawing.Point(10, 514)
        Me.lblFootInfo11.Name = "lblFootInfo11"
        Me.lblFootInfo11.PatternBackColorA = System.Drawing.Color.SkyBlue
        Me.lblFootInfo11.PatternBackColorB = System.Drawing.Color.DodgerBlue
        Me.lblFootInfo11.PatternBackColorC = System.Drawing.Color.DodgerBlue
        Me.lblFootInfo11.PatternBackColorD = System.Drawing.Color.DodgerBlue
        Me.lblFootInfo11.PatternBorderColorA = System.Drawing.SystemColors.HotTrack
        Me.lblFootInfo11.PatternBorderColorB = System.Drawing.Color.MediumBlue
        Me.lblFootInfo11.PatternBorderColorC = System.Drawing.Color.MediumBlue
        Me.lblFootInfo11.PatternBorderColorD = System.Drawing.Color.MediumBlue
        Me.lblFootInfo11.PatternForeColorA = System.Drawing.Color.White
        Me.lblFootInfo11.Size = New System.Drawing.Size(51, 18)
        Me.lblFootInfo11.TabIndex = 70
        Me.lblFootInfo11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFootInfo22
        '
        Me.lblFootInfo22.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFootInfo22.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFootInfo22.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblFootInfo22.IsDefaultTitleLabel = False
        Me.lblFootInfo22.Location = New System.Drawing.Point(11, 536)
        Me.lblFootInfo22.Name = "lblFootInfo22"
        Me.lblFootInfo22.PatternForeColorA = System.Drawing.SystemColors.HotTrack
        Me.lblFootInfo22.PatternForeColorB = System.Drawing.SystemColors.HotTrack
        Me.lblFootInfo22.PatternForeColorC = System.Drawing.SystemColors.HotTrack
        Me.lblFootInfo22.Size = New System.Drawing.Size(173, 50)
        Me.lblFootInfo22.TabIndex = 70
        Me.lblFootInfo22.Text = "※この項目は必須項目です。必ず入力してください。"
        '
        'lblOpeInfoRect99
        '
        Me.lblOpeInfoRect99.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOpeInfoRect99.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblOpeInfoRect99.IsDefaultTitleLabel = False
        Me.lblOpeInfoRect99.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.Pattern
        Me.lblOpeInfoRect99.Location = New System.Drawing.Point(5, 6)
        Me.lblOpeInfoRect99.Name = "lblOpeInfoRect99"
        Me.lblOpeInfoRect99.PatternBackColorA = System.Drawing.Color.Transparent
        Me.lblOpeInfoRect99.PatternBackColorB = System.Drawing.Color.Transparent
        Me.lblOpeInfoRect99.PatternBackColorC = System.Drawing.Color.Transparent
        Me.lblOpeInfoRect99.PatternBackColorD = System.Drawing.Color.Transparent
        Me.lblOpeInfoRect99.PatternBorderColorA = System.Drawing.Color.DodgerBlue
        Me.lblOpeInfoRect99.PatternBorderColorB = System.Drawing.Color.Transparent
        Me.lblOpeInfoRect99.PatternBorderColorC = System.Drawing.Color.Transparent
        Me.lblOpeInfoRect99.PatternBorderColorD = System.Drawing.Color.Transparent
        Me.lblOpeInfoRect99.PatternBorderSizeA = 2.0!
        Me.lblOpeInfoRect99.Size = New System.Drawing.Size(185, 584)
        Me.lblOpeInfoRect99.TabIndex = 70
        Me.lblOpeInfoRect99.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FormExMain
        '
        Me.ClientSize = New System.Drawing.Size(1016, 672)
        Me.Controls.Add(Me.lblTest3)
        Me.Controls.Add(Me.lblTest2)
        Me.Controls.Add(Me.lblTest1)
        Me.Controls.Add(Me.pnlButtons)
        Me.Controls.Add(Me.pnlInfo)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1022, 700)
        Me.Name = "FormExMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.UserModifiedMode = DravaLia.Forms.FormExBase.UserModifiedModeList.NotExists
        Me.pnlButtons.ResumeLayout(False)
        Me.pnlInfo.ResumeLayout(False)
        CType(Me.MyErrProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents pnlButtons As SmartCatTools.Forms.PanelEx
    Public WithEvents btnFnc21 As SmartCatTools.Forms.ButtonEx
    Public WithEvents lblFnc21 As SmartCatTools.Forms.LabelEx
    Public WithEvents btnFnc02 As SmartCatTools.Forms.ButtonEx
    Public WithEvents lblFnc02 As SmartCatTools.Forms.LabelEx
    Public WithEvents btnFnc03 As SmartCatTools.Forms.ButtonEx
    Public WithEvents lblFnc03 As SmartCatTools.Forms.LabelEx
    Public WithEvents btnFnc05 As SmartCatTools.Forms.ButtonEx
    Public WithEvents lblFnc05 As SmartCatTools.Forms.LabelEx
    Public WithEvents btnFnc04 As SmartCatTools.Forms.ButtonEx
    Public WithEvents lblFnc04 As SmartCatTools.Forms.LabelEx
    Public WithEvents btnFnc01 As SmartCatTools.Forms.ButtonEx
    Public WithEvents lblFnc01 As SmartCatTools.Forms.LabelEx
    Public WithEvents btnFnc06 As SmartCatTools.Forms.ButtonEx
    Public WithEvents lblFnc06 As SmartCatTools.Forms.LabelEx
    Public WithEvents btnFnc10 As SmartCatTools.Forms.ButtonEx
    Public WithEvents lblFnc10 As SmartCatTools.Forms.LabelEx
    Public WithEvents btnFnc08 As SmartCatTools.Forms.ButtonEx
    Public WithEvents lblFnc08 As SmartCatTools.Forms.LabelEx
    Public WithEvents btnFnc07 As SmartCatTools.Forms.ButtonEx
    Public WithEvents lblFnc07 As SmartCatTools.Forms.LabelEx
    Public WithEvents btnFnc11 As SmartCatTools.Forms.ButtonEx
    Public WithEvents lblFnc11 As SmartCatTools.Forms.LabelEx
    Public WithEvents btnFnc09 As SmartCatTools.Forms.ButtonEx
    Public WithEvents lblFnc09 As SmartCatTools.Forms.LabelEx
    Public WithEvents btnFnc12 As SmartCatTools.Forms.ButtonEx
    Public WithEvents lblFnc12 As SmartCatTools.Forms.LabelEx
    Friend WithEvents rasMenuInfo As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Protected WithEvents lblTest1 As SmartCatTools.Forms.LabelEx
    Protected WithEvents lblTest2 As SmartCatTools.Forms.LabelEx
    Protected WithEvents lblTest3 As SmartCatTools.Forms.LabelEx
    Protected WithEvents lblFootInfo22 As SmartCatTools.Forms.LabelEx
    Protected WithEvents lblFootInfo11 As SmartCatTools.Forms.LabelEx
    Protected WithEvents lblOpeInfoRect99 As SmartCatTools.Forms.LabelEx
    Protected WithEvents lblOpeInfo99 As SmartCatTools.Forms.LabelEx
    Protected WithEvents pnlInfo As SmartCatTools.Forms.PanelEx
    Protected WithEvents lblSearchInfo1 As SmartCatTools.Forms.LabelEx
    Protected WithEvents lblSearchInfo2 As SmartCatTools.Forms.LabelEx
    Protected WithEvents lblConfirm As SmartCatTools.Forms.LabelEx
End Class

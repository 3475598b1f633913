' Extends the Windows Forms Label with optional owner-drawn shapes and an optional search icon at
' the right edge. The shapes are rounded ends on the left, right or both sides, a beveled
' rectangle or a rounded rectangle, filled either solid or as two vertically graded halves.
' Designer-visible properties hold colors, sizes and modes, and each appearance setter calls
' MyRefresh, which repaints only in design mode or once the label has received a parent. OnPaint
' hands each styled label to a DoPaint routine, which snapshots the colors into MyPaintWorks,
' builds paths through SharedGraphics, fills and outlines them, and finishes with MyDrawString for
' the text. A left click inside the icon raises SearchIconClick with the linked control names, and
' ControlClear runs a cancellable clear that can reset the text.
Imports System.ComponentModel
Imports DravaLia.Intfs
Imports DravaLia.Utility

Namespace Forms

    ''' <summary>
    ''' Label subclass that joins the shared clear contract through IControlClear and reuses the
    ''' standard Label toolbox image. Shape drawing happens in its own OnPaint, so the base Label
    ''' paint runs only when LabelStyle holds the value of None.
    ''' </summary>
    <ToolboxBitmap(GetType(Label))>
    Public Class LabelExBase
        Inherits Label
        Implements IControlClear

#Region "列挙定数定義"

        ''' <summary>
        ''' Selects the painter OnPaint calls: None paints as a normal Label, and each of the ten
        ''' named shapes maps to one DoPaint routine with its mark flags. A WithMark variant adds a
        ''' 10-pixel dot in the mark color on that side and keeps 10 pixels of text space free for
        ''' it.
        ''' </summary>
        Public Enum LabelStyleList
            None            ' なし
            CircleRect      ' 左側円の四角（マークなし）
            CircleRectWithMark   ' 左側円の四角(マークあり)
            CircleRectR         ' 右側円の四角形（マークなし）
            CircleRectRWithMark  ' 右側円の四角形（マークあり）
            CircleRectB         ' 両側円四角（マークなし）
            CircleRectBWithMarkL ' 両側円四角（マークあり[L:左側)
            CircleRectBWithMarR ' 両側円四角（マークあり[R:右側)
            CircleRectBWithMarkB ' 両側円四角（マークあり[B:両側)
            BevelRect           ' 斜角四角
            RoundRect           ' 角丸
            ' Names the parts' designers use; they paint as an ordinary label.
            Pattern = None
            MacOS = None
            Title = None
            Style10 = None
            LeftLine = None
            Naiyo2 = None
            ByPattern = None
            NoBack = None
        End Enum

        Public Enum LabelFillModeList
            Normal              ' 通常 
            WebGradation        ' HTML風
            ' Names the parts' designers use.
            Gradation = WebGradation
            Fixed = Normal
            Pattern = Normal
            Adjustable = Normal
            Shoudou = Normal
            FillOff = Normal
            SolidFill = Normal
            TitleOnly = Normal
            x2 = Normal
            PatternB = Normal
        End Enum

        ''' <summary>
        ''' Normal leaves DrawString free to break long text onto further lines inside the text
        ''' rectangle; WordWrap instead drops trailing characters until one line fits the width, so
        ''' a long single line is cut rather than wrapped.
        ''' </summary>
        Public Enum LabelStringDrawControlModeList
            Normal      ' 通常
            WordWrap    ' 文字が欠けてもワードラップ
        End Enum

#End Region

#Region "変数定義"

        ' 初期化制御
        Private _loadParent As Control = Nothing
        ''' <summary>
        ''' Read by ControlClear: when False, the clear still raises its events but leaves Text as
        ''' it is.
        ''' </summary>
        Private _isControlClear As Boolean = False
        ''' <summary>
        ''' Text that ControlClear writes into the label when IsControlClear is True.
        ''' </summary>
        Private _clearText As String = ""

        ' ラベルスタイル
        Private _labelStyle As LabelStyleList = LabelStyleList.None
        ''' <summary>
        ''' The stored choice; GetFillMode may report Normal instead while the label is disabled.
        ''' </summary>
        Private _labelFillMode As LabelFillModeList = LabelFillModeList.Normal
        Private _labelStringDrawControlMode As LabelStringDrawControlModeList = LabelStringDrawControlModeList.Normal

        ' 拡張背景色
        Private _patternBackColorA As Color = Color.White
        ''' <summary>
        ''' Together with A, these colors feed MyPaintWorks: A is the solid fill, A to B grades the
        ''' top half in WebGradation and C to D the bottom half, and B also colors the round mark.
        ''' </summary>
        Private _patternBackColorB As Color = Color.White
        Private _patternBackColorC As Color = Color.White
        Private _patternBackColorD As Color = Color.White
        ' 拡張線色
        Private _patternBorderColorA As Color = Color.White
        ''' <summary>
        ''' Together with A, these colors feed MyPaintWorks: A is the solid outline color, and in
        ''' WebGradation the top half's outline blends A to B and the bottom half's C to D.
        ''' </summary>
        Private _patternBorderColorB As Color = Color.White
        Private _patternBorderColorC As Color = Color.White
        Private _patternBorderColorD As Color = Color.White
        ' 拡張前景色
        Private _patternForeColorA As Color = Color.Black
        ''' <summary>
        ''' Together with A, these colors feed MyPaintWorks; the painters pass ForeColorA to
        ''' MyDrawString as the text color, and a disabled label in Normal fill swaps it for Gray
        ''' for that paint only.
        ''' </summary>
        Private _patternForeColorB As Color = Color.Black
        Private _patternForeColorC As Color = Color.Black

        ' 拡張線サイズ
        Private _patternBorderSizeA As Single = 1
        ''' <summary>
        ''' PatternBorderSizeA is the pen width of every outline and also offsets the fill
        ''' rectangle, the marks and the text; an outline is drawn only when it is 1 or more, and
        ''' exactly 1 makes the two gradient halves overlap by a pixel.
        ''' </summary>
        Private _patternBorderSizeB As Single = 1
        Private _patternBorderSizeC As Single = 1
        ' 拡張角のサイズ
        Private _patternCornerSizeA As Single = 4
        ''' <summary>
        ''' Corner sizes are Singles taken without a range check; the bevel and rounded painters
        ''' read PatternCornerSizeA.
        ''' </summary>
        Private _patternCornerSizeB As Single = 4
        Private _patternCornerSizeC As Single = 4

        ' アイコン制御
        Private _showSearchIcon As Boolean = False
        ''' <summary>
        ''' Names, not control references, of the controls linked to the search icon;
        ''' SetSearchLinkControl fills it without duplicates and SearchIconClick hands it to
        ''' handlers.
        ''' </summary>
        Private _searchLinkControls As New List(Of String)

        ' その他
        Private _isInitComplete As Boolean = False

#End Region

#Region "イベント定義"

        ''' <summary>
        ''' A ControlClearing handler can set Cancel to stop the whole clear; ControlCleared follows
        ''' only when no handler cancelled.
        ''' </summary>
        Public Event ControlClearing(sender As Object, e As ControlClearingEventArgs) Implements IControlClear.ControlClearing
        Public Event ControlCleared(sender As Object, e As ControlClearedEventArgs) Implements IControlClear.ControlCleared
        ''' <summary>
        ''' Raised from OnMouseClick when a left click lands inside the drawn search icon.
        ''' </summary>
        Public Event SearchIconClick(sender As Object, e As SearchIconClickEventArgs)

#End Region

#Region "プロパティ定義"

        ' 初期化制御
        <Browsable(True), DefaultValue(GetType(Control), "Nothing")>
        <Description("ロード時に親コンテナとするコントロールを設定します。設定は拡張フォームで実行されます。")>
        <Category("Extend - 初期化")>
        Public Property LoadParent As Control
            Get
                Return _loadParent
            End Get
            Set(value As Control)
                ' Plain storage: the label neither reads this value nor repaints when it changes.
                _loadParent = value
            End Set
        End Property

        <Browsable(True), DefaultValue(False)>
        <Description("自動でクリア処理を行う場合はTrueを設定します。")>
        <Category("Extend - 初期化")>
        Public Property IsControlClear As Boolean Implements IControlClear.IsControlClear
            Get
                Return _isControlClear
            End Get
            Set(value As Boolean)
                ' Changing this only affects later ControlClear calls; nothing is cleared at the
                ' moment of setting.
                _isControlClear = value
            End Set
        End Property

        <Browsable(True), DefaultValue("")>
        <Description("自動でクリア処理が行われた場合に設定される文字です")>
        <Category("Extend - 初期化")>
        Public Property ClearText As String
            Get
                Return _clearText
            End Get
            Set(value As String)
                ' Stored without a repaint; the value only reaches Text when ControlClear runs
                ' with IsControlClear True.
                _clearText = value
            End Set
        End Property

        ' ラベルスタイル
        <Browsable(True), DefaultValue(GetType(LabelStyleList), "None")>
        <Description("パターン化されたスタイルを使用する場合はNone以外を選択してください。")>
        <Category("Extend - デザインパターン")>
        Public Property LabelStyle As LabelStyleList
            Get
                Return _labelStyle
            End Get
            Set(value As LabelStyleList)
                ' Each appearance setter stores its value and then calls MyRefresh, so a change at
                ' runtime repaints at once after the label has a parent; setting several in a row
                ' repaints once per setter.
                _labelStyle = value
                MyRefresh()
            End Set
        End Property

        <Browsable(True), DefaultValue(GetType(LabelFillModeList), "Normal")>
        <Description("パターン化されたスタイルの塗り潰しモードを選択してください。")>
        <Category("Extend - デザインパターン")>
        Public Property LabelFillMode As LabelFillModeList
            Get
                Return _labelFillMode
            End Get
            Set(value As LabelFillModeList)
                _labelFillMode = value
                ' Switching modes repaints at once, but while the label is disabled a WebGradation
                ' choice still paints solid until it is enabled again.
                MyRefresh()
            End Set
        End Property

        <Browsable(True), DefaultValue(GetType(LabelStringDrawControlModeList), "Normal")>
        <Description("文字描画制御モードを選択してください。Normal以外を選択する場合は、テキストの位置を左寄せにしてください")>
        <Category("Extend - デザインパターン")>
        Public Property LabelStringDrawControlMode As LabelStringDrawControlModeList
            Get
                Return _labelStringDrawControlMode
            End Get
            Set(value As LabelStringDrawControlModeList)
                _labelStringDrawControlMode = value
                ' The new mode only changes how MyDrawString treats overlong text on the next
                ' paint.
                MyRefresh()
            End Set
        End Property

        ' 拡張背景色
        <Browsable(True), DefaultValue(GetType(Color), "White")>
        <Description("拡張背景色１を取得／設定します。")>
        <Category("Extend - デザインパターン")>
        Public Property PatternBackColorA As Color
            Get
                Return _patternBackColorA
            End Get
            Set(value As Color)
                _patternBackColorA = value
                MyRefresh()
            End Set
        End Property

        <Browsable(True), DefaultValue(GetType(Color), "White")>
        <Description("拡張背景色２を取得／設定します。")>
        <Category("Extend - デザインパターン")>
        Public Property PatternBackColorB As Color
            Get
                Return _patternBackColorB
            End Get
            Set(value As Color)
                _patternBackColorB = value
                MyRefresh()
            End Set
        End Property

        <Browsable(True), DefaultValue(GetType(Color), "White")>
        <Description("拡張背景色３を取得／設定します。")>
        <Category("Extend - デザインパターン")>
        Public Property PatternBackColorC As Color
            Get
                Return _patternBackColorC
            End Get
            Set(value As Color)
                _patternBackColorC = value
                MyRefresh()
            End Set
        End Property

        <Browsable(True), DefaultValue(GetType(Color), "White")>
        <Description("拡張背景色４を取得／設定します。")>
        <Category("Extend - デザインパターン")>
        Public Property PatternBackColorD As Color
            Get
                Return _patternBackColorD
            End Get
            Set(value As Color)
                _patternBackColorD = value
                MyRefresh()
            End Set
        End Property

        ' 拡張線色
        <Browsable(True), DefaultValue(GetType(Color), "White")>
        <Description("拡張線色１を取得／設定します。")>
        <Category("Extend - デザインパターン")>
        Public Property PatternBorderColorA As Color
            Get
                Return _patternBorderColorA
            End Get
            Set(value As Color)
                _patternBorderColorA = value
                MyRefresh()
            End Set
        End Property

        <Browsable(True), DefaultValue(GetType(Color), "White")>
        <Description("拡張線色２を取得／設定します。")>
        <Category("Extend - デザインパターン")>
        Public Property PatternBorderColorB As Color
            Get
                Return _patternBorderColorB
            End Get
            Set(value As Color)
                _patternBorderColorB = value
                MyRefresh()
            End Set
        End Property

        <Browsable(True), DefaultValue(GetType(Color), "White")>
        <Description("拡張線色３を取得／設定します。")>
        <Category("Extend - デザインパターン")>
        Public Property PatternBorderColorC As Color
            Get
                Return _patternBorderColorC
            End Get
            Set(value As Color)
                _patternBorderColorC = value
                MyRefresh()
            End Set
        End Property

        <Browsable(True), DefaultValue(GetType(Color), "White")>
        <Description("拡張線色４を取得／設定します。")>
        <Category("Extend - デザインパターン")>
        Public Property PatternBorderColorD As Color
            Get
                Return _patternBorderColorD
            End Get
            Set(value As Color)
                _patternBorderColorD = value
                MyRefresh()
            End Set
        End Property

        ' 拡張前景色
        <Browsable(True), DefaultValue(GetType(Color), "Black")>
        <Description("拡張前景色１を取得／設定します。")>
        <Category("Extend - デザインパターン")>
        Public Property PatternForeColorA As Color
            Get
                Return _patternForeColorA
            End Get
            Set(value As Color)
                _patternForeColorA = value
                MyRefresh()
            End Set
        End Property

        <Browsable(True), DefaultValue(GetType(Color), "Black")>
        <Description("拡張前景色２を取得／設定します。")>
        <Category("Extend - デザインパターン")>
        Public Property PatternForeColorB As Color
            Get
                Return _patternForeColorB
            End Get
            Set(value As Color)
                _patternForeColorB = value
                MyRefresh()
            End Set
        End Property

        <Browsable(True), DefaultValue(GetType(Color), "Black")>
        <Description("拡張前景色３を取得／設定します。")>
        <Category("Extend - デザインパターン")>
        Public Property PatternForeColorC As Color
            Get
                Return _patternForeColorC
            End Get
            Set(value As Color)
                _patternForeColorC = value
                MyRefresh()
            End Set
        End Property

        ' 拡張線サイズ
        <Browsable(True), DefaultValue(1.0F)>
        <Description("拡張線サイズ１を取得／設定します。")>
        <Category("Extend - デザインパターン")>
        Public Property PatternBorderSizeA As Single
            Get
                Return _patternBorderSizeA
            End Get
            Set(value As Single)
                _patternBorderSizeA = value
                ' Any Single is accepted; values under 1 suppress the outline in every painter
                ' rather than raising an error.
                MyRefresh()
            End Set
        End Property

        <Browsable(True), DefaultValue(1.0F)>
        <Description("拡張線サイズ２を取得／設定します。")>
        <Category("Extend - デザインパターン")>
        Public Property PatternBorderSizeB As Single
            Get
                Return _patternBorderSizeB
            End Get
            Set(value As Single)
                _patternBorderSizeB = value
                MyRefresh()
            End Set
        End Property

        <Browsable(True), DefaultValue(1.0F)>
        <Description("拡張線サイズ３を取得／設定します。")>
        <Category("Extend - デザインパターン")>
        Public Property PatternBorderSizeC As Single
            Get
                Return _patternBorderSizeC
            End Get
            Set(value As Single)
                _patternBorderSizeC = value
                MyRefresh()
            End Set
        End Property

        ' 拡張角のサイズ
        <Browsable(True), DefaultValue(4.0F)>
        <Description("拡張角のサイズ１を取得／設定します。")>
        <Category("Extend - デザインパターン")>
        Public Property PatternCornerSizeA As Single
            Get
                Return _patternCornerSizeA
            End Get
            Set(value As Single)
                _patternCornerSizeA = value
                ' Changes the bevel cut or the corner rounding on the next paint; no lower or
                ' upper bound is enforced.
                MyRefresh()
            End Set
        End Property

        <Browsable(True), DefaultValue(4.0F)>
        <Description("拡張角のサイズ２を取得／設定します。")>
        <Category("Extend - デザインパターン")>
        Public Property PatternCornerSizeB As Single
            Get
                Return _patternCornerSizeB
            End Get
            Set(value As Single)
                _patternCornerSizeB = value
                MyRefresh()
            End Set
        End Property

        <Browsable(True), DefaultValue(4.0F)>
        <Description("拡張角のサイズ３を取得／設定します。")>
        <Category("Extend - デザインパターン")>
        Public Property PatternCornerSizeC As Single
            Get
                Return _patternCornerSizeC
            End Get
            Set(value As Single)
                _patternCornerSizeC = value
                MyRefresh()
            End Set
        End Property

        ' アイコン制御
        <Browsable(True), DefaultValue(False)>
        <Description("検索アイコンの表示する場合はTrueを設定します。")>
        <Category("Extend - アイコン")>
        Public Property ShowSearchIcon As Boolean
            Get
                Return _showSearchIcon
            End Get
            Set(value As Boolean)
                ' Turns on both the icon drawing in OnPaint and its hit test in OnMouseClick; it
                ' works with every LabelStyle, None included.
                _showSearchIcon = value
                MyRefresh()
            End Set
        End Property

        <Browsable(False)>
        <Description("検索アイコンクリック時の検索連動するコントロール名を格納した配列を取得します。")>
        <Category("Extend - 検索")>
        Public ReadOnly Property SearchLinkControls As List(Of String)
            Get
                ' Returns the live list, so callers can read or edit the names even though the
                ' property has no setter.
                Return _searchLinkControls
            End Get
        End Property

#End Region

        ' === オーバーライド（OnMouseClick） ========================================================

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            If _showSearchIcon AndAlso e.Button = MouseButtons.Left Then
                ' アイコンがクリックされている
                Dim r = GetDrawSearchIconRect()
                ' Both edges count as inside, so the hit area is one pixel wider and taller than
                ' the image; it is recomputed from the current size on each click, so it follows
                ' resizing.
                If r.X <= e.X AndAlso e.X <= r.X + r.Width AndAlso r.Y <= e.Y AndAlso e.Y <= r.Y + r.Height Then
                    ' The event carries the names gathered by SetSearchLinkControl.
                    Dim args = New SearchIconClickEventArgs(_searchLinkControls)
                    RaiseEvent SearchIconClick(Me, args)
                End If
            End If
            ' The base call runs after the icon check, so ordinary MouseClick subscribers also see
            ' clicks on the icon.
            MyBase.OnMouseClick(e)
        End Sub

        ' === イベントハンドラ定義（Enableの変更検出） ==============================================

        Private Sub LabelExBase_EnabledChanged(sender As Object, e As EventArgs) Handles MyBase.EnabledChanged
            ' Repaints so the disabled colors and the gradient-to-solid switch in GetFillMode take
            ' effect at once.
            MyRefresh()
        End Sub

        Private Sub LabelExBase_ParentChanged(sender As Object, e As EventArgs) Handles MyBase.ParentChanged
            ' The first parent assignment unlocks MyRefresh for runtime repaints; the flag is
            ' never cleared, even if the parent later becomes Nothing.
            _isInitComplete = True
        End Sub

        Private Sub LabelExBase_TextAlignChanged(sender As Object, e As EventArgs) Handles Me.TextAlignChanged
            ' Repaints because MyDrawString maps TextAlign into its StringFormat on every paint.
            MyRefresh()
        End Sub

        ' === IControlClear実装 =====================================================================

        Public Sub ControlClear() Implements IControlClear.ControlClear
            ' Cancel starts False; any ControlClearing handler can set it to skip both the text
            ' reset and ControlCleared.
            Dim cc = New ControlClearingEventArgs()
            RaiseEvent ControlClearing(Me, cc)
            If Not cc.Cancel Then
                ' When IsControlClear is False the text is kept, yet ControlCleared is still
                ' raised.
                If IsControlClear Then
                    ' MyBase.Text goes straight to the Label implementation, past any Text
                    ' override in a subclass.
                    MyBase.Text = _clearText
                End If
                Dim args = New ControlClearedEventArgs()
                RaiseEvent ControlCleared(Me, args)
            End If
        End Sub

        ' === その他メソッド定義 ====================================================================

        Protected Friend Sub SetSearchLinkControl(ctl As Control)
            ' Duplicates are judged by Name, so two controls with the same name count once; a
            ' Nothing ctl throws when its Name is read.
            If Not _searchLinkControls.Contains(ctl.Name) Then
                _searchLinkControls.Add(ctl.Name)
            End If
        End Sub

        ' === 描画ルーチン ==========================================================================

        ''' <summary>
        ''' type=LabelEx 拡張ラベル描画実行
        ''' </summary>
        ''' <param name="e">ペイントイベント引数</param>
        ''' <remarks></remarks>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            ' The alias members of LabelStyleList share None's value, so they also take this base
            ' Label path.
            If _labelStyle = LabelStyleList.None Then
                ' 通常描画
                MyBase.OnPaint(e)
            Else
                ' パターン描画
                Select Case _labelStyle
                    ' Each case maps a style to its painter and mark flags; every painter draws no
                    ' shape or text when the label is 10 pixels or less in either dimension.
                    Case LabelStyleList.CircleRect
                        ' 左側円（マークなし）
                        DoPaintCircleRect(e, False)
                    Case LabelStyleList.CircleRectWithMark
                        ' 左側円（マークあり）
                        DoPaintCircleRect(e, True)
                    Case LabelStyleList.CircleRectR
                        ' 右側円（マークなし）
                        DoPaintCircleRectR(e, False)
                    Case LabelStyleList.CircleRectRWithMark
                        ' 右側円（マークあり）
                        DoPaintCircleRectR(e, True)
                    Case LabelStyleList.CircleRectB
                        ' 両側円（マークなし）
                        DoPaintCircleRectB(e, False, False)
                    Case LabelStyleList.CircleRectBWithMarkL
                        ' 両側円（マークあり）左側
                        DoPaintCircleRectB(e, True, False)
                    Case LabelStyleList.CircleRectBWithMarR
                        ' 両側円（マークあり）右側
                        DoPaintCircleRectB(e, False, True)
                    Case LabelStyleList.CircleRectBWithMarkB
                        ' 両側円（マークあり）両側
                        DoPaintCircleRectB(e, True, True)
                    Case LabelStyleList.BevelRect
                        ' べベル
                        DoPaintBevelRect(e)
                    Case LabelStyleList.RoundRect
                        ' 角丸
                        DoPaintRoundRect(e)
                End Select
            End If
            ' The icon is drawn after and over whatever the style painted, including for None and
            ' for labels too small for the pattern painters.
            If ShowSearchIcon Then
                ' The image is disposed as soon as it has been drawn, and a fresh one is requested
                ' on the next paint.
                Using img = GetSearchIcon()
                    Dim p = GetDrawSearchIconPoint(img)
                    If Enabled Then
                        e.Graphics.DrawImage(img, p)
                    Else
                        ' A disabled label gets the grayed image from ControlPaint, drawn against
                        ' BackColor.
                        ControlPaint.DrawImageDisabled(e.Graphics, img, p.X, p.Y, BackColor)
                    End If
                End Using
            End If
        End Sub

        ''' <summary>
        ''' PathGradientを塗る
        ''' </summary>
        ''' <param name="g">グラフィック</param>
        ''' <param name="ps">描画形状パス</param>
        ''' <param name="colorA">色１</param>
        ''' <param name="colorB">色２</param>
        Private Sub MyFillPathGradient(g As Graphics, ps As Drawing2D.GraphicsPath, colorA As Color, colorB As Color)
            ' The brush spans the path's own bounds vertically, so colorA sits at the shape's top
            ' edge and colorB at its bottom, whichever half is being filled.
            Using brush As New Drawing2D.LinearGradientBrush(ps.GetBounds(), colorA, colorB, Drawing2D.LinearGradientMode.Vertical)
                g.FillPath(brush, ps)
            End Using
        End Sub

        ''' <summary>
        ''' PathGradientの幅色付き線を描画
        ''' </summary>
        ''' <param name="g">グラフィック</param>
        ''' <param name="ps">描画形状パス</param>
        ''' <param name="colorA">色１</param>
        ''' <param name="colorB">色２</param>
        Private Sub MyDrawPathGradient(g As Graphics, rect As RectangleF, ps As Drawing2D.GraphicsPath, colorA As Color, colorB As Color)
            ' Unlike the fill, this gradient spans the caller's rect rather than the path bounds,
            ' and the pen width always comes from PatternBorderSizeA.
            Using brush = New Drawing2D.LinearGradientBrush(rect, colorA, colorB, Drawing2D.LinearGradientMode.Vertical)
                Using pen = New Pen(brush, PatternBorderSizeA)
                    g.DrawPath(pen, ps)
                End Using
            End Using
        End Sub


        ''' <summary>
        ''' 文字列を描画します。
        ''' </summary>
        ''' <param name="g">グラフィック</param>
        ''' <param name="dRect">描画エリア</param>
        ''' <param name="dColor">描画色</param>
        Private Sub MyDrawString(g As System.Drawing.Graphics, dRect As System.Drawing.RectangleF, dColor As System.Drawing.Color)
            ' Works on a copy of dRect shrunk by the control's Padding; e.g., dRect at 16,1 sized
            ' 81x25 with Padding 2 on every side becomes 18,3 sized 77x21.
            Dim x = dRect.X, y = dRect.Y, w = dRect.Width, h = dRect.Height
            Dim rect As New RectangleF(x, y, w, h)
            Dim printString = Me.Text
            rect.X = rect.X + Padding.Left
            rect.Y = rect.Y + Padding.Top
            rect.Width = rect.Width - (Padding.Left + Padding.Right)
            rect.Height = rect.Height - (Padding.Top + Padding.Bottom)
            Using sb As New SolidBrush(dColor)
                Using sf As New StringFormat()

                    ' 横方向の位置を指定
                    Select Case TextAlign
                        ' Horizontal alignment: the Left values give Near, the Center values
                        ' Center, and the three Right values fall through to Far.
                        Case ContentAlignment.TopLeft,
                             ContentAlignment.MiddleLeft,
                             ContentAlignment.BottomLeft
                            sf.Alignment = StringAlignment.Near
                        Case ContentAlignment.TopCenter,
                             ContentAlignment.MiddleCenter,
                             ContentAlignment.BottomCenter
                            sf.Alignment = StringAlignment.Center
                        Case Else
                            sf.Alignment = StringAlignment.Far
                    End Select

                    Dim sizeF = g.MeasureString(Text, Font)

                    ' 垂直方向の位置を指定
                    Select Case TextAlign
                        ' Vertical alignment: the Bottom values give Far, the Middle values
                        ' Center, and the Top values fall through to Near.
                        Case ContentAlignment.BottomLeft,
                             ContentAlignment.BottomCenter,
                             ContentAlignment.BottomRight
                            sf.LineAlignment = StringAlignment.Far
                        Case ContentAlignment.MiddleLeft,
                             ContentAlignment.MiddleCenter,
                             ContentAlignment.MiddleRight
                            sf.LineAlignment = StringAlignment.Center
                        Case Else
                            sf.LineAlignment = StringAlignment.Near
                    End Select
                    Select Case _labelStringDrawControlMode
                        Case LabelStringDrawControlModeList.Normal
                        ' Normal adds nothing here, so DrawString may break long text onto further
                        ' lines within rect.
                        Case LabelStringDrawControlModeList.WordWrap
                            ' 幅からから収まらない場合は一文字削ってチェック
                            While printString.Length > 0
                                ' Measures with the default format and no width limit, dropping
                                ' one trailing character per pass until the width fits; e.g., if
                                ' ABCDE measured 52, ABCD 41 and ABC 31 against a width of 40, ABC
                                ' is drawn. A width of zero or less trims the text to empty, which
                                ' draws nothing.
                                Dim mw = g.MeasureString(printString, Font).Width
                                If mw <= rect.Width Then
                                    Exit While
                                End If
                                ' Each pass costs a full MeasureString, so a long text in a narrow
                                ' label takes one measurement per dropped character.
                                printString = printString.Remove(printString.Length - 1)
                            End While
                    End Select

                    ' 文字描画
                    g.DrawString(printString, Font, sb, rect, sf)
                End Using
            End Using
        End Sub


        Private Function GetFillMode() As LabelFillModeList
            Dim result = _labelFillMode
            ' A disabled WebGradation label paints through the Normal branch so it picks up that
            ' branch's gray disabled colors; an enabled label keeps the chosen mode.
            If Not Enabled AndAlso _labelFillMode = LabelFillModeList.WebGradation Then
                result = LabelFillModeList.Normal
            End If
            Return result
        End Function

        Private Function GetSearchIcon() As Image
            ' Callers wrap the returned image in Using and dispose it after one use.
            Return My.Resources.search16
        End Function

        Private Function GetDrawSearchIconPoint() As Point
            Using img = GetSearchIcon()
                Return GetDrawSearchIconPoint(img)
            End Using
        End Function

        Private Function GetDrawSearchIconPoint(img As Image) As Point
            ' Places the icon 2 pixels in from the right edge and centers it vertically with
            ' integer division; e.g., Width 120, Height 25 and a 16x16 icon give (102, 4).
            Return New Point(Width - img.Width - 2, (Height - img.Height) \ 2)
        End Function

        Private Function GetDrawSearchIconRect() As Rectangle
            Using img = GetSearchIcon()
                Return GetDrawSearchIconRect(img)
            End Using
        End Function

        Private Function GetDrawSearchIconRect(img As Image) As Rectangle
            ' Same origin as GetDrawSearchIconPoint plus the image size; with the numbers above
            ' the hit area spans x 102 to 118 and y 4 to 20.
            Return New Rectangle(Width - img.Width - 2, (Height - img.Height) \ 2, img.Width, img.Height)
        End Function


        ''' <summary>
        ''' type=1 円四角描画を実行
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub DoPaintCircleRect(e As PaintEventArgs, isMark As Boolean)
            ' Skips shape and text unless both dimensions exceed 10 pixels.
            If Height > 10 AndAlso Width > 10 Then
                ' Antialiasing smooths the curved end and the round mark.
                e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                ' Copies the pattern colors so the disabled overrides below change only this paint
                ' and never the properties.
                Dim work = New MyPaintWorks(Me)

                ' SharedGraphics derives this from the size and the border width; every later
                ' rectangle in this routine is cut from it.
                Dim fillRect = SharedGraphics.CreateRectangleF(Me.Width, Me.Height, Me.PatternBorderSizeA)

                '塗り種別設定
                Select Case GetFillMode()
                    Case LabelFillModeList.Normal
                        ' Reached disabled only in Normal fill, since GetFillMode turns a disabled
                        ' WebGradation into Normal: Silver fills, Gray outlines, text and mark.
                        If Not Enabled Then
                            work.BackColorA = Color.Silver
                            work.BackColorB = Color.Gray
                            work.BorderColorA = Color.Gray
                            work.ForeColorA = Color.Gray
                        End If
                        ' 通常
                        Dim shape = SharedGraphics.CreatePathCircleRectL(fillRect)
                        ' 塗りつぶし
                        Using brush = New SolidBrush(work.BackColorA)
                            e.Graphics.FillPath(brush, shape)
                        End Using
                        '縁取り
                        If Me.PatternBorderSizeA - 1 >= 0 Then
                            ' The outline is drawn only for widths of 1 or more; 0.5 or 0 leave
                            ' the shape unbordered.
                            Using pen = New Pen(work.BorderColorA, Me.PatternBorderSizeA)
                                e.Graphics.DrawPath(pen, shape)
                            End Using
                        End If
                        shape.Dispose()
                    Case LabelFillModeList.WebGradation
                        ' Top half keeps X and width and takes half the height; e.g., a fill
                        ' height of 20 gives 10.
                        Dim topRect = New RectangleF(fillRect.X, fillRect.Y, fillRect.Width, fillRect.Height / 2.0!)
                        ' The path is built twice, with True for the fill and False for the
                        ' outline, each disposed before the next one takes the variable.
                        Dim shape = SharedGraphics.CreatePathCircleRectLForTop(topRect, True)
                        ' 塗りつぶし
                        MyFillPathGradient(e.Graphics, shape, work.BackColorA, work.BackColorB)
                        ' 縁取り
                        shape.Dispose()
                        shape = SharedGraphics.CreatePathCircleRectLForTop(topRect, False)
                        If Me.PatternBorderSizeA - 1 >= 0 Then
                            ' The outline gradient runs from y 0 down to the top half's bottom, so
                            ' BorderColorA starts at the control's top edge.
                            Dim drawRect = New RectangleF(0, 0, topRect.Width + topRect.X, topRect.Height + topRect.Y)
                            MyDrawPathGradient(e.Graphics, drawRect, shape, work.BorderColorA, work.BorderColorB)
                        End If
                        ' The bottom half starts at the top half's height and takes the rest;
                        ' e.g., a fill height of 20 gives Y 10 and height 10.
                        Dim bottomRect = New RectangleF(fillRect.X, topRect.Height, fillRect.Width, (fillRect.Height - topRect.Height))
                        ' With a 1-pixel border the bottom half moves up one pixel and grows by
                        ' one so the halves overlap; e.g., Y 10 and height 10 become Y 9 and
                        ' height 11.
                        If Me.PatternBorderSizeA = 1 Then
                            bottomRect.Y = bottomRect.Y - 1
                            bottomRect.Height = bottomRect.Height + 1
                        End If
                        shape.Dispose()
                        ' Bottom half is filled C to D over its own bounds, painted after and over
                        ' the top half where they overlap.
                        shape = SharedGraphics.CreatePathCircleRectLForBottom(bottomRect, True)
                        ' 塗りつぶし
                        MyFillPathGradient(e.Graphics, shape, work.BackColorC, work.BackColorD)
                        ' 縁取り
                        shape.Dispose()
                        shape = SharedGraphics.CreatePathCircleRectLForBottom(bottomRect, False)
                        If Me.PatternBorderSizeA - 1 >= 0 Then
                            ' This outline gradient starts at the bottom half's top, so
                            ' BorderColorC begins at the seam.
                            Dim drawRect = New RectangleF(bottomRect.X, bottomRect.Y, bottomRect.Width + bottomRect.X, bottomRect.Height + bottomRect.Y)
                            MyDrawPathGradient(e.Graphics, drawRect, shape, work.BorderColorC, work.BorderColorD)
                        End If
                        shape.Dispose()
                End Select

                ' マーク（●）
                If isMark Then
                    ' The mark reuses BackColorB, which becomes Gray when the label is disabled in
                    ' Normal fill.
                    Using brush = New SolidBrush(work.BackColorB)
                        Dim cy = (Me.Height - 1) / 2.0!
                        ' A 10x10 dot placed 3 pixels inside the border and centered on the middle
                        ' row; e.g., Height 25 and border 1 give a box at (4, 7).
                        e.Graphics.FillEllipse(brush, Me.PatternBorderSizeA + 3, cy - 5, 10, 10)
                    End Using
                End If

                ' 文字
                Dim textRect As RectangleF = New RectangleF()
                Dim xs As Single = 10
                If Not isMark Then
                    xs = 0
                End If
                ' Text starts 5 pixels past the border, plus 10 for the mark; with border 1 and a
                ' mark it starts at 16, and a 100-pixel label leaves 100 - 1 - 16 - 2 = 81 for the
                ' width.
                textRect.X = xs + Me.PatternBorderSizeA + 5 : textRect.Y = 1
                textRect.Width = Me.Width - Me.PatternBorderSizeA - textRect.X - 2 : textRect.Height = Me.Height
                ' The text color follows ForeColorA, gray when disabled in Normal fill.
                MyDrawString(e.Graphics, textRect, work.ForeColorA)
            End If
        End Sub

        ''' <summary>
        ''' type=1 円四角(右）描画を実行
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub DoPaintCircleRectR(e As PaintEventArgs, isMark As Boolean)
            ' Mirror of DoPaintCircleRect with the round end and mark on the right; same size
            ' guard, color snapshot, disabled colors and two-half gradient steps.
            If Height > 10 AndAlso Width > 10 Then
                e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                Dim work = New MyPaintWorks(Me)

                Dim fillRect = SharedGraphics.CreateRectangleF(Me.Width, Me.Height, Me.PatternBorderSizeA)

                '塗り種別設定
                Select Case GetFillMode()
                    Case LabelFillModeList.Normal
                        If Not Enabled Then
                            work.BackColorA = Color.Silver
                            work.BackColorB = Color.Gray
                            work.BorderColorA = Color.Gray
                            work.ForeColorA = Color.Gray
                        End If
                        ' 通常
                        Dim shape = SharedGraphics.CreatePathCircleRectR(fillRect)
                        ' 塗りつぶし
                        Using brush = New SolidBrush(work.BackColorA)
                            e.Graphics.FillPath(brush, shape)
                        End Using
                        '縁取り
                        If Me.PatternBorderSizeA - 1 >= 0 Then
                            Using pen = New Pen(work.BorderColorA, Me.PatternBorderSizeA)
                                e.Graphics.DrawPath(pen, shape)
                            End Using
                        End If
                        shape.Dispose()
                    Case LabelFillModeList.WebGradation
                        Dim topRect = New RectangleF(fillRect.X, fillRect.Y, fillRect.Width, fillRect.Height / 2.0!)
                        ' The right-end path builders take the same True and False pairs as the
                        ' left-end ones, for both halves.
                        Dim shape = SharedGraphics.CreatePathCircleRectRForTop(topRect, True)
                        ' 塗りつぶし
                        MyFillPathGradient(e.Graphics, shape, work.BackColorA, work.BackColorB)
                        ' 縁取り
                        shape.Dispose()
                        shape = SharedGraphics.CreatePathCircleRectRForTop(topRect, False)
                        If Me.PatternBorderSizeA - 1 >= 0 Then
                            Dim drawRect = New RectangleF(0, 0, topRect.Width + topRect.X, topRect.Height + topRect.Y)
                            MyDrawPathGradient(e.Graphics, drawRect, shape, work.BorderColorA, work.BorderColorB)
                        End If
                        Dim bottomRect = New RectangleF(fillRect.X, topRect.Height, fillRect.Width, (fillRect.Height - topRect.Height))
                        ' Same one-pixel overlap of the halves as in the left-end painter when the
                        ' border is exactly 1.
                        If Me.PatternBorderSizeA = 1 Then
                            bottomRect.Y = bottomRect.Y - 1
                            bottomRect.Height = bottomRect.Height + 1
                        End If
                        shape.Dispose()
                        shape = SharedGraphics.CreatePathCircleRectRForBottom(bottomRect, True)
                        ' 塗りつぶし
                        MyFillPathGradient(e.Graphics, shape, work.BackColorC, work.BackColorD)
                        ' 縁取り
                        shape.Dispose()
                        shape = SharedGraphics.CreatePathCircleRectRForBottom(bottomRect, False)
                        If Me.PatternBorderSizeA - 1 >= 0 Then
                            Dim drawRect = New RectangleF(bottomRect.X, bottomRect.Y, bottomRect.Width + bottomRect.X, bottomRect.Height + bottomRect.Y)
                            MyDrawPathGradient(e.Graphics, drawRect, shape, work.BorderColorC, work.BorderColorD)
                        End If
                        shape.Dispose()
                End Select

                ' マーク（●）
                If isMark Then
                    Using brush = New SolidBrush(work.BackColorB)
                        Dim cy = (Me.Height - 1) / 2.0!
                        ' The dot's right edge sits 3 pixels inside the border; e.g., Width 100
                        ' and border 1 place it from x 86 to 96.
                        e.Graphics.FillEllipse(brush, Me.Width - 10 - Me.PatternBorderSizeA - 3, cy - 5, 10, 10)
                    End Using
                End If

                ' 文字
                Dim textRect As RectangleF = New RectangleF()
                Dim xe As Single = 10
                If Not isMark Then
                    xe = 0
                End If
                ' Text always starts 2 pixels past the border, and a right mark takes 10 pixels
                ' from the right; Width 100, border 1 and a mark give X 3 and width 100 - 1 - 10 -
                ' 2 - 3 = 84.
                textRect.X = Me.PatternBorderSizeA + 2 : textRect.Y = 1
                textRect.Width = Me.Width - Me.PatternBorderSizeA - xe - 2 - textRect.X : textRect.Height = Me.Height
                MyDrawString(e.Graphics, textRect, work.ForeColorA)
            End If
        End Sub

        ''' <summary>
        ''' type=1 両側円四角描画を実行
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub DoPaintCircleRectB(e As PaintEventArgs, isMarkL As Boolean, isMarkR As Boolean)
            ' Both ends round; the two flags let a mark appear on either side or both, each
            ' keeping its own 10 pixels of text space.
            If Height > 10 AndAlso Width > 10 Then
                e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                Dim work = New MyPaintWorks(Me)

                Dim fillRect = SharedGraphics.CreateRectangleF(Me.Width, Me.Height, Me.PatternBorderSizeA)

                '塗り種別設定
                Select Case GetFillMode()
                    Case LabelFillModeList.Normal
                        If Not Enabled Then
                            work.BackColorA = Color.Silver
                            work.BackColorB = Color.Gray
                            work.BorderColorA = Color.Gray
                            work.ForeColorA = Color.Gray
                        End If
                        ' 通常
                        Dim shape = SharedGraphics.CreatePathCircleRectLR(fillRect)
                        ' 塗りつぶし
                        Using brush = New SolidBrush(work.BackColorA)
                            e.Graphics.FillPath(brush, shape)
                        End Using
                        '縁取り
                        If Me.PatternBorderSizeA - 1 >= 0 Then
                            Using pen = New Pen(work.BorderColorA, Me.PatternBorderSizeA)
                                e.Graphics.DrawPath(pen, shape)
                            End Using
                        End If
                        shape.Dispose()
                    Case LabelFillModeList.WebGradation
                        Dim topRect = New RectangleF(fillRect.X, fillRect.Y, fillRect.Width, fillRect.Height / 2.0!)
                        ' Same two-half sequence as the one-sided painters, using the both-ends
                        ' path builders.
                        Dim shape = SharedGraphics.CreatePathCircleRectLRForTop(topRect, True)
                        ' 塗りつぶし
                        MyFillPathGradient(e.Graphics, shape, work.BackColorA, work.BackColorB)
                        ' 縁取り
                        shape.Dispose()
                        shape = SharedGraphics.CreatePathCircleRectLRForTop(topRect, False)
                        If Me.PatternBorderSizeA - 1 >= 0 Then
                            Dim drawRect = New RectangleF(0, 0, topRect.Width + topRect.X, topRect.Height + topRect.Y)
                            MyDrawPathGradient(e.Graphics, drawRect, shape, work.BorderColorA, work.BorderColorB)
                        End If
                        Dim bottomRect = New RectangleF(fillRect.X, topRect.Height, fillRect.Width, (fillRect.Height - topRect.Height))
                        If Me.PatternBorderSizeA = 1 Then
                            bottomRect.Y = bottomRect.Y - 1
                            bottomRect.Height = bottomRect.Height + 1
                        End If
                        shape.Dispose()
                        shape = SharedGraphics.CreatePathCircleRectLRForBottom(bottomRect, True)
                        ' 塗りつぶし
                        MyFillPathGradient(e.Graphics, shape, work.BackColorC, work.BackColorD)
                        ' 縁取り
                        shape.Dispose()
                        shape = SharedGraphics.CreatePathCircleRectLRForBottom(bottomRect, False)
                        If Me.PatternBorderSizeA - 1 >= 0 Then
                            Dim drawRect = New RectangleF(bottomRect.X, bottomRect.Y, bottomRect.Width + bottomRect.X, bottomRect.Height + bottomRect.Y)
                            MyDrawPathGradient(e.Graphics, drawRect, shape, work.BorderColorC, work.BorderColorD)
                        End If
                        shape.Dispose()
                End Select

                ' マーク（●）[L:LEFT]
                If isMarkL Then
                    ' The left and right marks are placed exactly as in the one-sided painters and
                    ' share the same color.
                    Using brush = New SolidBrush(work.BackColorB)
                        Dim cy = (Me.Height - 1) / 2.0!
                        e.Graphics.FillEllipse(brush, Me.PatternBorderSizeA + 3, cy - 5, 10, 10)
                    End Using
                End If
                ' マーク（●）[R:RIGHT]
                If isMarkR Then
                    Using brush = New SolidBrush(work.BackColorB)
                        Dim cy = (Me.Height - 1) / 2.0!
                        e.Graphics.FillEllipse(brush, Me.Width - 10 - Me.PatternBorderSizeA - 3, cy - 5, 10, 10)
                    End Using
                End If
                ' 文字
                Dim textRect As RectangleF = New RectangleF()
                Dim xs As Single = 10
                If Not isMarkL Then
                    xs = 0
                End If
                Dim xe As Single = 10
                If Not isMarkR Then
                    xe = 0
                End If
                ' The left side keeps the 5-pixel gap of the left-end painter and the right side
                ' the 2-pixel gap of the right-end one; width 100, border 1 and both marks give X
                ' 16 and width 100 - 1 - 10 - 2 - 16 = 71.
                textRect.X = xs + Me.PatternBorderSizeA + 5 : textRect.Y = 1
                textRect.Width = Me.Width - Me.PatternBorderSizeA - xe - 2 - textRect.X : textRect.Height = Me.Height
                MyDrawString(e.Graphics, textRect, work.ForeColorA)
            End If
        End Sub

        ''' <summary>
        ''' type=2 斜角四角描画を実行
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub DoPaintBevelRect(e As PaintEventArgs)
            ' Leaves SmoothingMode unchanged, unlike the curved painters.
            If Height > 10 AndAlso Width > 10 Then
                Dim fillRect = SharedGraphics.CreateRectangleF(Me.Width, Me.Height, Me.PatternBorderSizeA)
                Dim work = New MyPaintWorks(Me)

                '塗り種別設定
                Select Case GetFillMode()
                    Case LabelFillModeList.Normal
                        ' Disabled Normal fill overrides only BackColorA, BorderColorA and
                        ' ForeColorA, since this shape has no mark.
                        If Not Enabled Then
                            work.BackColorA = Color.Silver
                            work.BorderColorA = Color.Gray
                            work.ForeColorA = Color.Gray
                        End If
                        ' 通常
                        Dim shape = SharedGraphics.CreatePathBevelRect(fillRect, Me.PatternCornerSizeA)
                        ' 塗りつぶし
                        Using brush = New SolidBrush(work.BackColorA)
                            e.Graphics.FillPath(brush, shape)
                        End Using
                        '縁取り
                        If Me.PatternBorderSizeA - 1 >= 0 Then
                            Using pen = New Pen(work.BorderColorA, Me.PatternBorderSizeA)
                                e.Graphics.DrawPath(pen, shape)
                            End Using
                        End If
                        shape.Dispose()
                    Case LabelFillModeList.WebGradation
                        Dim topRect = New RectangleF(fillRect.X, fillRect.Y, fillRect.Width, fillRect.Height / 2)
                        ' The corner size passes unchanged to the bevel path builders for the top
                        ' and bottom halves alike.
                        Dim shape = SharedGraphics.CreatePathBevelRectForTop(topRect, True, Me.PatternCornerSizeA)
                        ' 塗りつぶし
                        MyFillPathGradient(e.Graphics, shape, work.BackColorA, work.BackColorB)
                        ' 縁取り
                        shape.Dispose()
                        shape = SharedGraphics.CreatePathBevelRectForTop(topRect, False, Me.PatternCornerSizeA)
                        If Me.PatternBorderSizeA - 1 >= 0 Then
                            Dim drawRect = New RectangleF(0, 0, topRect.Width + topRect.X, topRect.Height + topRect.Y)
                            MyDrawPathGradient(e.Graphics, drawRect, shape, work.BorderColorA, work.BorderColorB)
                        End If
                        Dim bottomRect = New RectangleF(fillRect.X, topRect.Height, fillRect.Width, fillRect.Height - topRect.Height)
                        ' Same one-pixel overlap of the halves when the border is exactly 1.
                        If Me.PatternBorderSizeA = 1 Then
                            bottomRect.Y = bottomRect.Y - 1
                            bottomRect.Height = bottomRect.Height + 1
                        End If
                        shape.Dispose()
                        shape = SharedGraphics.CreatePathBevelRectForBottom(bottomRect, True, Me.PatternCornerSizeA)
                        ' 塗りつぶし
                        MyFillPathGradient(e.Graphics, shape, work.BackColorC, work.BackColorD)
                        ' 縁取り
                        shape.Dispose()
                        shape = SharedGraphics.CreatePathBevelRectForBottom(bottomRect, False, Me.PatternCornerSizeA)
                        If Me.PatternBorderSizeA - 1 >= 0 Then
                            Dim drawRect = New RectangleF(bottomRect.X, bottomRect.Y, bottomRect.Width + bottomRect.X, bottomRect.Height + bottomRect.Y)
                            MyDrawPathGradient(e.Graphics, drawRect, shape, work.BorderColorC, work.BorderColorD)
                        End If
                        shape.Dispose()
                End Select

                ' 文字
                Dim textRect = New RectangleF(fillRect.X + 2, 1, fillRect.Width - 4, Me.Height)
                ' Text is inset 2 pixels from the fill rectangle on each side, with no room kept
                ' for marks.
                MyDrawString(e.Graphics, textRect, work.ForeColorA)
            End If
        End Sub

        ''' <summary>
        ''' type=3 角丸四角描画を実行
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub DoPaintRoundRect(e As PaintEventArgs)
            ' Same layout and color handling as the bevel painter, but antialiased and built from
            ' rounded paths.
            If Height > 10 AndAlso Width > 10 Then
                e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                Dim work = New MyPaintWorks(Me)

                Dim fillRect = SharedGraphics.CreateRectangleF(Me.Width, Me.Height, Me.PatternBorderSizeA)

                '塗り種別設定
                Select Case GetFillMode()
                    Case LabelFillModeList.Normal
                        If Not Enabled Then
                            work.BackColorA = Color.Silver
                            work.BorderColorA = Color.Gray
                            work.ForeColorA = Color.Gray
                        End If
                        ' 通常
                        Dim shape = SharedGraphics.CreatePathRoundRect(fillRect, PatternCornerSizeA * 2.0F)
                        ' 塗りつぶし
                        Using brush = New SolidBrush(work.BackColorA)
                            e.Graphics.FillPath(brush, shape)
                        End Using
                        '縁取り
                        If Me.PatternBorderSizeA - 1 >= 0 Then
                            Using pen = New Pen(work.BorderColorA, Me.PatternBorderSizeA)
                                e.Graphics.DrawPath(pen, shape)
                            End Using
                        End If
                        shape.Dispose()
                    Case LabelFillModeList.WebGradation
                        Dim topRect = New RectangleF(fillRect.X, fillRect.Y, fillRect.Width, fillRect.Height / 2.0!)
                        ' Every rounded path call receives twice the corner size; the default 4
                        ' becomes 8.
                        Dim shape = SharedGraphics.CreatePathRoundRectForTop(topRect, True, PatternCornerSizeA * 2)
                        ' 塗りつぶし
                        MyFillPathGradient(e.Graphics, shape, work.BackColorA, work.BackColorB)
                        ' 縁取り
                        shape.Dispose()
                        shape = SharedGraphics.CreatePathRoundRectForTop(topRect, False, PatternCornerSizeA * 2)
                        If Me.PatternBorderSizeA - 1 >= 0 Then
                            Dim drawRect = New RectangleF(0, 0, topRect.Width + topRect.X, topRect.Height + topRect.Y)
                            MyDrawPathGradient(e.Graphics, drawRect, shape, work.BorderColorA, work.BorderColorB)
                        End If
                        Dim bottomRect = New RectangleF(fillRect.X, topRect.Height, fillRect.Width, (fillRect.Height - topRect.Height))
                        If Me.PatternBorderSizeA = 1 Then
                            bottomRect.Y = bottomRect.Y - 1
                            bottomRect.Height = bottomRect.Height + 1
                        End If
                        shape.Dispose()
                        shape = SharedGraphics.CreatePathRoundRectForBottom(bottomRect, True, PatternCornerSizeA * 2)
                        ' 塗りつぶし
                        MyFillPathGradient(e.Graphics, shape, work.BackColorC, work.BackColorD)
                        ' 縁取り
                        shape.Dispose()
                        shape = SharedGraphics.CreatePathRoundRectForBottom(bottomRect, False, PatternCornerSizeA * 2)
                        If Me.PatternBorderSizeA - 1 >= 0 Then
                            Dim drawRect = New RectangleF(bottomRect.X, bottomRect.Y, bottomRect.Width + bottomRect.X, bottomRect.Height + bottomRect.Y)
                            MyDrawPathGradient(e.Graphics, drawRect, shape, work.BorderColorC, work.BorderColorD)
                        End If
                        shape.Dispose()
                End Select

                ' 文字
                Dim textRect = New RectangleF(fillRect.X + 2, 1, fillRect.Width - 4, Me.Height)
                ' Text uses the same 2-pixel inset as the bevel painter.
                MyDrawString(e.Graphics, textRect, work.ForeColorA)
            End If
        End Sub

        ''' <summary>
        ''' Repaints synchronously only in the designer or after the first ParentChanged, so setters
        ''' run during initialization before the label is parented cause no repaint.
        ''' </summary>
        Private Sub MyRefresh()
            If Me.DesignMode OrElse _isInitComplete Then
                Refresh()
            End If
        End Sub

        ''' <summary>
        ''' Per-paint working copy of the pattern colors; Color is a value type, so edits here never
        ''' reach the label's properties.
        ''' </summary>
        Private Class MyPaintWorks
            Public BackColorA As Color
            Public BackColorB As Color
            Public BackColorC As Color
            Public BackColorD As Color
            Public BorderColorA As Color
            Public BorderColorB As Color
            Public BorderColorC As Color
            Public BorderColorD As Color
            Public ForeColorA As Color
            Public ForeColorB As Color
            Public ForeColorC As Color

            ''' <summary>
            ''' Copies every pattern color at construction; each painter builds one per paint, so a
            ''' property change shows on the next paint.
            ''' </summary>
            Public Sub New(lbl As LabelExBase)
                With lbl
                    BackColorA = .PatternBackColorA
                    BackColorB = .PatternBackColorB
                    BackColorC = .PatternBackColorC
                    BackColorD = .PatternBackColorD

                    BorderColorA = .PatternBorderColorA
                    BorderColorB = .PatternBorderColorB
                    BorderColorC = .PatternBorderColorC
                    BorderColorD = .PatternBorderColorD

                    ForeColorA = .PatternForeColorA
                    ForeColorB = .PatternForeColorB
                    ForeColorC = .PatternForeColorC
                End With
            End Sub

        End Class

    End Class

End Namespace

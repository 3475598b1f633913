' A base form that applies project-wide styling when it loads. It appends the activation mode to
' the title and restyles LabelEx labels according to their flags. It also sets fonts on tab
' controls and data grids and adds left padding to text columns. The styling steps run in a fixed
' order. A label can carry more than one flag, and the step that runs last decides its look.
Option Compare Text
Option Strict On
Option Explicit On

Imports Sc_Aws.MyApplication

Namespace Forms
    ''' <summary>
    ''' デフォルトのイニシャライズコーディング規約に従いたい場合は以下の通り初期化してください。<para/>
    ''' コーディング規約については開発基本ルールを参照してください。
    ''' 重要：イベント券ハンドラの登録は必ずコンストラクタで行ってください。<para/>
    '''       必ず MyBase を記載し、親クラスのコンストラクタを呼び出します。<para/>
    '''       もし、継承元の基底フォームクラスが他の派生フォーム追加を<para/>
    '''       行っていた場合、相対的に派生フォームのコンストラクタが先に呼ばれます。<para/>
    '''       （派生元基底フォームクラス　==>> 派生フォームクラス　の順でコンストラクタが呼ばれる）<para/>
    '''       そのため、MyBase で基底フォームクラスの InitializeComponent() が呼ばれた時にはもう<para/>
    '''       使用しているコントロールは生成されているため、コントロールに対するイベントハンドラ登録が安全です。<para/>
    '''<para/>
    ''' </summary>
    ''' <remarks></remarks>
    Public Class FormEx
        Inherits DravaLia.Forms.FormExBase

        '共通パラメータクラスを保持する場合はプロパティを使用する。
        Private _sharedInfo As SharedInformation = Nothing
        ''' <summary>
        ''' 共通パラメータクラスを保持する場合はプロパティを使用する。
        ''' </summary>
        <System.ComponentModel.Browsable(False)>
        Public Overloads Property SharedInfo() As Sc_Aws.MyApplication.SharedInformation
            Get
                ' The getter returns only the local field, so a value assigned to the base
                ' property directly is not seen here.
                Return Me._sharedInfo
            End Get
            Set(ByVal value As Sc_Aws.MyApplication.SharedInformation)
                ' Stores the value in both places so this class and the base form see the same
                ' shared information.
                Me._sharedInfo = value
                MyBase.SharedInfo = value
            End Set
        End Property

#Region "デフォルトラベルプロパティ設定（プロジェクト標準の表装飾を適用）"

        ''' <summary>
        ''' 画面上にあるタイトルラベルとして標準の装飾を行う
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub FormEx_Load(sender As Object, e As EventArgs) Handles MyBase.Load
            ' Example: a title "設定" with mode "SP" becomes "設定（セキュリティパッケージ専用）". An empty or
            ' missing mode leaves the title unchanged.
            If SharedInfo IsNot Nothing AndAlso SharedInfo.ActivationMode <> "" Then
                Me.Text = Me.Text & "（" & Consts.AppSetting.ActivationMode.GetFullName(SharedInfo.ActivationMode) & "）"
            End If

            ' Order matters: default title styling runs first, then name-label styling, then
            ' required-title styling. Each later step overwrites what an earlier one set on the
            ' same label.
            SetDefaultTitleLabelProperty()
            SetNamesLabelProperty()
            SetMustTitleLabelProperty()
            SetTabControl()
            SetDataGridView()
        End Sub

        ''' <summary>
        ''' IsDefaultTitleLabel defaults to True, so every LabelEx gets this styling unless the flag
        ''' was cleared.
        ''' </summary>
        Public Sub SetDefaultTitleLabelProperty()
            If DesignMode Then Exit Sub

            'まず、画面上にあるタイトルラベルとして標準の装飾を行う
            Dim lbls As IEnumerable(Of LabelEx) = From x In DravaLia.Utility.SharedControl.GetChildControls(Me).OfType(Of LabelEx)()
                                                  Where x.IsDefaultTitleLabel

            ' Each matching label is styled through the single-label overload, which can also be
            ' called on its own for labels added later.
            For Each lbl As LabelEx In lbls
                SetDefaultTitleLabelProperty(lbl)
            Next
        End Sub

        ''' <summary>
        ''' Applies the title style to one label, regardless of its flags. In design mode nothing is
        ''' changed.
        ''' </summary>
        Public Sub SetDefaultTitleLabelProperty(lbl As LabelEx)
            If DesignMode Then Exit Sub

            lbl.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.MacOS
            lbl.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.Gradation
            lbl.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)

            lbl.PatternForeColorA = Color.MediumBlue
            lbl.PatternForeColorB = Color.MediumBlue
            lbl.PatternForeColorC = Color.MediumBlue

            lbl.PatternBackColorA = Color.LightCyan
            lbl.PatternBackColorB = Color.FromArgb(174, 221, 249)
            lbl.PatternBackColorC = Color.FromArgb(174, 221, 249)
            lbl.PatternBackColorD = Color.FromArgb(174, 221, 249)

            lbl.PatternBorderColorA = Color.DodgerBlue
            lbl.PatternBorderColorB = Color.DodgerBlue
            lbl.PatternBorderColorC = Color.DodgerBlue
            lbl.PatternBorderColorD = Color.DodgerBlue
            lbl.PatternBorderSizeA = 1.0F
            lbl.PatternBorderSizeB = 1.0F

            ' Each styled label gets its own new Font instance.
            lbl.Font = New Font("MS UI Gothic", 12, System.Drawing.FontStyle.Bold)

        End Sub
        ''' <summary>
        ''' Styles labels marked IsNamesLabel with an orange-bordered, beige gradient. Because it
        ''' runs after the title step, it overrides the title style on labels that carry both flags.
        ''' </summary>
        Private Sub SetNamesLabelProperty()
            If DesignMode Then Exit Sub

            '項目名ラベル標準装飾
            Dim lbls As IEnumerable(Of LabelEx) = From x In DravaLia.Utility.SharedControl.GetChildControls(Me).OfType(Of LabelEx)()
                                                  Where x.IsNamesLabel
            For Each lbl As LabelEx In lbls
                lbl.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.MacOS
                lbl.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.Gradation
                lbl.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)

                lbl.PatternForeColorA = Color.DarkSlateBlue
                lbl.PatternForeColorB = Color.DarkSlateBlue
                lbl.PatternForeColorC = Color.DarkSlateBlue

                lbl.PatternBackColorA = Color.Linen
                lbl.PatternBackColorB = Color.Bisque
                lbl.PatternBackColorC = Color.Bisque
                lbl.PatternBackColorD = Color.Bisque

                lbl.PatternBorderColorA = Color.Orange
                lbl.PatternBorderColorB = Color.DarkOrange
                lbl.PatternBorderColorC = Color.DarkOrange
                lbl.PatternBorderColorD = Color.DarkOrange
                lbl.PatternBorderSizeA = 1.0F
                lbl.PatternBorderSizeB = 1.0F

                lbl.Font = New Font("MS UI Gothic", 12, System.Drawing.FontStyle.Bold)
            Next

        End Sub
        ''' <summary>
        ''' Runs last on Load, so IsMustTitleLabel wins over both other label styles.
        ''' </summary>
        Public Sub SetMustTitleLabelProperty()
            If DesignMode Then Exit Sub

            '必須タイトルラベルの標準増飾
            Dim lbls As IEnumerable(Of LabelEx) = From x In DravaLia.Utility.SharedControl.GetChildControls(Me).OfType(Of LabelEx)()
                                                  Where x.IsMustTitleLabel

            For Each lbl As LabelEx In lbls
                SetMustTitleLabelProperty(lbl)
            Next
        End Sub
        ''' <summary>
        ''' Applies the required-title style to one label: a blue gradient, white first foreground
        ''' and black remaining foregrounds.
        ''' </summary>
        Public Sub SetMustTitleLabelProperty(lbl As LabelEx)
            If DesignMode Then Exit Sub

            lbl.LabelStyle = DravaLia.Forms.LabelExBase.LabelStyleList.MacOS
            lbl.LabelFillMode = DravaLia.Forms.LabelExBase.LabelFillModeList.Gradation
            lbl.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)

            lbl.PatternForeColorA = Color.White
            lbl.PatternBackColorA = Color.SkyBlue
            lbl.PatternBackColorB = Color.DodgerBlue
            lbl.PatternBackColorC = Color.DodgerBlue
            lbl.PatternBackColorD = Color.DodgerBlue

            lbl.PatternBorderColorA = SystemColors.HotTrack
            lbl.PatternBorderColorB = Color.MediumBlue
            lbl.PatternBorderColorC = Color.MediumBlue
            lbl.PatternBorderColorD = Color.MediumBlue
            lbl.PatternBorderSizeA = 1.0F
            lbl.PatternBorderSizeB = 1.0F

            ' PatternForeColorA is assigned again here with the same value as above.
            lbl.PatternForeColorA = Color.White
            lbl.PatternForeColorB = Color.Black
            lbl.PatternForeColorC = Color.Black
            lbl.Font = New Font("MS UI Gothic", 12, System.Drawing.FontStyle.Bold)
        End Sub
#End Region

        ''' <summary>
        ''' タブコントロールの標準装飾処理を行う
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetTabControl()
            ' Only controls returned by GetChildControls that are TabControl instances, including
            ' TabControlEx, get the 12-point font.
            If DesignMode Then Exit Sub
            Dim tabctls = From x In DravaLia.Utility.SharedControl.GetChildControls(Me).OfType(Of TabControl)() Select x
            For Each tabctl As TabControl In tabctls
                'タブコントロールの標準処理
                tabctl.Font = New Font("MS UI Gothic", 12)
            Next
        End Sub

        ''' <summary>
        ''' データグリッドビューの標準装飾処理を行う
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetDataGridView()
            If DesignMode Then Exit Sub
            ' Only DataGridView instances among the returned child controls are processed.
            Dim datagrids = From x In DravaLia.Utility.SharedControl.GetChildControls(Me).OfType(Of DataGridView)() Select x
            For Each dg As DataGridView In datagrids
                'データグリッドのパディング
                For i As Integer = 0 To dg.Columns.Count - 1
                    'タイプ判定
                    Dim padding As System.Windows.Forms.Padding = dg.Columns(i).DefaultCellStyle.Padding
                    ' Padding is a structure, so the copy is changed and then assigned back.
                    ' Changing the returned value alone would not update the column.
                    Dim defaultPaading As New System.Windows.Forms.Padding(padding.Left, padding.Top, padding.Right, padding.Bottom)
                    ' Example: a text column with padding (0,2,0,2) becomes (4,2,0,2). A column
                    ' whose left padding is already 3 is left as it is, and non-text columns are
                    ' never changed.
                    If TypeOf dg.Columns(i) Is System.Windows.Forms.DataGridViewTextBoxColumn AndAlso defaultPaading.Left = 0 Then
                        'テキストボックスタイプかつパディングを指定がないカラムのみ。
                        defaultPaading.Left = 4
                        dg.Columns(i).DefaultCellStyle.Padding = defaultPaading
                    End If
                Next
                ' Header and cell fonts are set after the column loop, on every grid, whether or
                ' not it has any columns.
                dg.ColumnHeadersDefaultCellStyle.Font = New Font("MS UI Gothic", 9)
                dg.DefaultCellStyle.Font = New Font("MS UI Gothic", 9)

            Next
        End Sub
    End Class
End Namespace

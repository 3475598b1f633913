' Base form for the application's screens that restyles its child controls once, when the form
' loads. Load runs five passes in a fixed order. Each pass takes the controls that
' SharedControl.GetChildControls returns for this form and filters them by type. Label passes also
' filter on the IsDefaultTitleLabel, IsNamesLabel or IsMustTitleLabel flag, and each pass
' overwrites the matching controls' appearance. Every pass exits at once in design mode, so the
' styling is seen only at run time. The SharedInfo property keeps its own typed reference and also
' hands the same object to the base class.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports DravaLia.Forms
Imports DravaLia.MyApplication
Imports DravaLia.Utility
Imports SmartCatTools.MyApplication

Namespace Forms
    Public Class FormEx

        Inherits FormExBase

#Region "共有情報 - プロパティ"
        ''' <summary>
        ''' Typed backing store for SharedInfo. It stays Nothing until a caller assigns it, and the
        ''' getter returns this field rather than the base class's value.
        ''' </summary>
        Private _sharedInfo As SharedInformation = Nothing

        ''' <summary>このForm情報に付随するインスタンス或いはそこから取得可能な共有情報</summary>
        ''' <value>SmartCatTools.MyApplication.SharedInformation</value>
        ''' <returns>SmartCatTools.MyApplication.SharedInformation</returns>
        ''' <remarks></remarks>
        <Browsable(False)>
        Public Shadows Property SharedInfo As SharedInformation
            Get
                Return _sharedInfo
            End Get
            Set(value As SharedInformation)
                _sharedInfo = value
                ' The same object is also stored in the base class, so code that holds the form as
                ' FormExBase sees it too. Because the property is Shadows, a caller gets this
                ' version or the base one depending on the declared type of its variable.
                MyBase.SharedInfo = value
            End Set
        End Property
#End Region  '共有情報 - プロパティ

#Region "初期化イベント"
        ''' <summary>初期化イベントなので座標系やその他もろもろはまだ採れないので、エラー発生の可能性が高い処理はなるべく記述しない</summary>
        ''' <param name="sender">System.Object</param>
        ''' <param name="e">System.EventArgs</param>
        ''' <remarks></remarks>
        Private Sub FormEx_Load(sender As Object, e As EventArgs) Handles Me.Load
            ' Order matters because a LabelEx can carry several flags, and IsDefaultTitleLabel is
            ' True unless cleared, so a names or must label usually also matches the first pass.
            ' Each later label pass rewrites every property the earlier ones set, so must styling
            ' wins over names styling and names styling wins over default styling.
            SetDefaultTitleLabelProperty()          'デフォルトの標準タイトルラベルの外観を設定
            SetNamesLabelProperty()                 'デフォルトの項目名表示ラベルの外観を設定
            SetMustTitleLabelProperty()             'デフォルトの必須ラベルの外観を設定
            SetTabControl()                         'タブコントロールの外観を設定
            SetDataGridView()                       'データグリッドビュー(DataGridView)の外観を設定
        End Sub

        ''' <summary>デフォルトの標準タイトルラベルの外観をまとめて設定イベント</summary>
        ''' <remarks>各装飾処理は外部化する</remarks>
        Public Sub SetDefaultTitleLabelProperty()
            'デザインモード時は処理スキップ
            If DesignMode = True Then Exit Sub

            '標準タイトルラベル型の子要素を列挙し反復処理
            For Each xItem As LabelEx In SharedControl.GetChildControls(Me).OfType(Of LabelEx)().Where(Function(x) x.IsDefaultTitleLabel = True)
                'デフォルトの標準タイトルラベルの外観を設定
                SetDefaultTitleLabelProperty(xItem)
            Next

        End Sub

        ''' <summary>デフォルトの標準タイトルラベルの外観を設定</summary>
        ''' <remarks>コントロールが生成された時点で外観を設定する事で、デザイナ上での見え方が即座に見え、作業効率が大幅UPする</remarks>
        Public Sub SetDefaultTitleLabelProperty(ByVal lbl As LabelEx)
            'デザインモード時は処理スキップ
            If DesignMode = True Then Exit Sub

            'スタイル種別
            lbl.LabelStyle = LabelEx.LabelStyleList.Pattern
            'フィル種別
            lbl.LabelFillMode = LabelEx.LabelFillModeList.x2
            '余白
            lbl.Padding = New Padding(3, 0, 0, 0)
            '文字色
            lbl.PatternForeColorA = Color.MediumBlue                'A
            ' Foreground colours A to C share one value. None of the three label styles assigns a
            ' D foreground colour.
            lbl.PatternForeColorB = Color.MediumBlue                'B
            lbl.PatternForeColorC = Color.MediumBlue                'C
            '背景色
            lbl.PatternBackColorA = Color.LightCyan                 'A
            ' Background colours B to D share one custom pale-blue RGB value, so only slot A uses
            ' the lighter named colour.
            lbl.PatternBackColorB = Color.FromArgb(174, 221, 249)   'B
            lbl.PatternBackColorC = Color.FromArgb(174, 221, 249)   'C
            lbl.PatternBackColorD = Color.FromArgb(174, 221, 249)   'D
            '枠線色
            lbl.PatternBorderColorA = Color.DodgerBlue              'A
            lbl.PatternBorderColorB = Color.DodgerBlue              'B
            lbl.PatternBorderColorC = Color.DodgerBlue              'C
            lbl.PatternBorderColorD = Color.DodgerBlue              'D
            '枠線太さ(文字列：太さ)
            lbl.PatternBorderSizeA = 1.0F                           'A
            ' Only border sizes A and B are assigned, here and in both other label styles.
            lbl.PatternBorderSizeB = 1.0F                           'B
            'フォント
            lbl.Font = New Font("MS UI Gothic", 12, FontStyle.Bold)
        End Sub

        ''' <summary>項目名ラベルの外観をまとめて設定</summary>
        ''' <remarks></remarks>
        Private Sub SetNamesLabelProperty()
            'デザインモード時は処理スキップ
            If DesignMode = True Then Exit Sub

            '項目名ラベル型の子要素を列挙し反復処理
            For Each xItem As LabelEx In SharedControl.GetChildControls(Me).OfType(Of LabelEx)().Where(Function(x) x.IsNamesLabel = True)
                'スタイル種別
                xItem.LabelStyle = LabelEx.LabelStyleList.Pattern
                'フィル種別
                xItem.LabelFillMode = LabelEx.LabelFillModeList.x2
                '余白
                xItem.Padding = New Padding(3, 0, 0, 0)
                '文字色
                xItem.PatternForeColorA = Color.DarkSlateBlue           'A
                ' Each matching label gets the same set of properties as the title style, but with
                ' dark slate text, a beige background and an orange border. Because of the pass
                ' order in Load, this overwrites any title styling the label received just before.
                xItem.PatternForeColorB = Color.DarkSlateBlue           'B
                xItem.PatternForeColorC = Color.DarkSlateBlue           'C
                '背景色
                xItem.PatternBackColorA = Color.Linen                   'A
                xItem.PatternBackColorB = Color.Bisque                  'B
                xItem.PatternBackColorC = Color.Bisque                  'C
                xItem.PatternBackColorD = Color.Bisque                   'D
                '枠線色
                xItem.PatternBorderColorA = Color.Orange                'A
                xItem.PatternBorderColorB = Color.DarkOrange            'B
                xItem.PatternBorderColorC = Color.DarkOrange            'C
                xItem.PatternBorderColorD = Color.DarkOrange            'D
                '枠線太さ(文字列：太さ)
                xItem.PatternBorderSizeA = 1.0F                         'A
                xItem.PatternBorderSizeB = 1.0F                         'B
                'フォント
                xItem.Font = New Font("MS UI Gothic", 12, FontStyle.Bold)
            Next

        End Sub

        ''' <summary>必須ラベルの外観をまとめて設定イベント</summary>
        ''' <remarks>各装飾処理は外部化する</remarks>
        Public Sub SetMustTitleLabelProperty()
            'デザインモード時は処理スキップ
            If DesignMode = True Then Exit Sub

            '必須ラベル型の子要素を列挙し反復処理
            For Each xItem As LabelEx In SharedControl.GetChildControls(Me).OfType(Of LabelEx)().Where(Function(x) x.IsMustTitleLabel = True)
                '必須ラベルの外観を設定
                SetMustTitleLabelProperty(xItem)
            Next

        End Sub

        ''' <summary>※[MustTitleLabel属性]を持つものを必須ラベルと見做し、外観を変更</summary>
        ''' <remarks></remarks>
        Public Sub SetMustTitleLabelProperty(ByVal lbl As LabelEx)
            'デザインモード時は処理スキップ
            If DesignMode = True Then Exit Sub

            'スタイル種別
            lbl.LabelStyle = LabelEx.LabelStyleList.Pattern
            'フィル種別
            lbl.LabelFillMode = LabelEx.LabelFillModeList.x2
            '余白
            lbl.Padding = New Padding(3, 0, 0, 0)
            '文字色
            lbl.PatternForeColorA = Color.White                 'A
            '背景色
            lbl.PatternBackColorA = Color.SkyBlue               'A
            lbl.PatternBackColorB = Color.DodgerBlue            'B
            lbl.PatternBackColorC = Color.DodgerBlue            'C
            lbl.PatternBackColorD = Color.DodgerBlue            'D
            '枠線色
            lbl.PatternBorderColorA = SystemColors.HotTrack     'A
            ' Border A uses the system hot-track colour, so it follows the Windows colour
            ' settings, while borders B to D are fixed.
            lbl.PatternBorderColorB = Color.MediumBlue          'B
            lbl.PatternBorderColorC = Color.MediumBlue          'C
            lbl.PatternBorderColorD = Color.MediumBlue          'D
            '枠線太さ(文字列：太さ)
            lbl.PatternBorderSizeA = 1.0F                       'A
            lbl.PatternBorderSizeB = 1.0F                       'B
            '文字色
            lbl.PatternForeColorA = Color.White                 'A
            ' Foreground A is set to white again, the same value as above, while B and C become
            ' black.
            lbl.PatternForeColorB = Color.Black                 'B
            lbl.PatternForeColorC = Color.Black                 'C
            'フォント
            lbl.Font = New Font("MS UI Gothic", 12, FontStyle.Bold)
        End Sub

        ''' <summary>TabControlの外観を設定する</summary>
        ''' <remarks></remarks>
        Private Sub SetTabControl()
            'デザインモード時は処理スキップ
            If DesignMode = True Then Exit Sub

            ' Only the font is changed, to a 12-point regular face. Select(Function(x) x) passes
            ' each tab control through unchanged.
            For Each xItem As TabControl In SharedControl.GetChildControls(Me).OfType(Of TabControl)().Select(Function(x) x)
                'フォント
                xItem.Font = New Font("MS UI Gothic", 12)
            Next

        End Sub

        ''' <summary>DataGridViewの外観を設定する</summary>
        ''' <remarks></remarks>
        Private Sub SetDataGridView()
            Dim xPadding As Padding

            'デザインモード時は処理スキップ
            If DesignMode = True Then Exit Sub

            ' For every grid, text-box columns with no left padding are widened first, and then
            ' the header and cell fonts are replaced with 9-point fonts at grid level.
            For Each xItem As DataGridView In SharedControl.GetChildControls(Me).OfType(Of DataGridView)().Select(Function(x) x)
                ' Only each column's own DefaultCellStyle is read and written, not the grid-wide
                ' cell style.
                For xn As Integer = 0 To xItem.Columns.Count - 1
                    xPadding = xItem.Columns(xn).DefaultCellStyle.Padding
                    ' Padding is a value type, so sPadding is an independent copy. It must be
                    ' assigned back to DefaultCellStyle for the change to take effect.
                    Dim sPadding As New Padding(xPadding.Left, xPadding.Top, xPadding.Right, xPadding.Bottom)
                    'Number系以外の場合、もし左パディングがゼロなら暴力的に4ピクセル確保(UI上のガイニエ)
                    If TypeOf (xItem.Columns(xn)) Is DataGridViewTextBoxColumn AndAlso sPadding.Left = 0 Then
                        ' For example, a text column with padding (0, 2, 0, 2) becomes (4, 2, 0,
                        ' 2), while one whose left padding is already 2 is untouched. Columns of
                        ' other types, such as check-box or image columns, are also left alone.
                        sPadding.Left = 4
                        xItem.Columns(xn).DefaultCellStyle.Padding = sPadding
                    End If
                Next

                'ヘッダーフォント
                xItem.ColumnHeadersDefaultCellStyle.Font = New Font("MS UI Gothic", 9)
                'セルフォント
                xItem.DefaultCellStyle.Font = New Font("MS UI Gothic", 9)
            Next

        End Sub
#End Region  '初期化イベント

    End Class

End Namespace

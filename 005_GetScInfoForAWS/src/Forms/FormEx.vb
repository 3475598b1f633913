' Base form for the application's screens. On Load it appends the activation mode to the title and
' restyles child controls in a fixed order: default title labels, names labels, must-title labels,
' tab controls, then grids. Each step only touches controls returned by
' DravaLia.Utility.SharedControl.GetChildControls at that moment and does nothing in the designer.
' SharedInfo keeps the runtime shared information in this class and in the base form together.
Option Compare Text

Imports System.ComponentModel
Imports DravaLia.Forms
Imports GetScInfoForAWS.MyApplication
Imports GetScInfoForAWS.Consts.AppSetting

Namespace Forms
Public Class FormEx
    Inherits FormExBase

    ''' <summary>
    ''' Starts as Nothing, so the title suffix in FormEx_Load is skipped unless SharedInfo is
    ''' assigned before the form loads.
    ''' </summary>
    Private _sharedInfo As MyApplication.SharedInformation = Nothing

    Private Sub FormEx_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        If Not SharedInfo Is Nothing Then
            ' A non-empty mode is expanded by ActivationMode.GetFullName and appended inside
            ' full-width parentheses; an empty mode leaves the title as it is.
            If SharedInfo.ActivationMode <> "" Then
                Me.Text = Me.Text & "（" & GetScInfoForAWS.Consts.AppSetting.ActivationMode.GetFullName(SharedInfo.ActivationMode) & "）"
            End If
        End If

        ' Order matters: IsDefaultTitleLabel defaults to True, so a label also flagged as a names
        ' or must-title label first gets the default style and is then overwritten by the later
        ' call. Both later styles set every colour, border size and font the default sets, and
        ' must-title wins over names.
        SetDefaultTitleLabelProperty()
        SetNamesLabelProperty()
        SetMustTitleLabelProperty()
        SetTabControl()
        SetDataGridView()
    End Sub

    Public Sub SetDefaultTitleLabelProperty()

        If Me.DesignMode = True Then Exit Sub

        ' Since IsDefaultTitleLabel defaults to True, every LabelEx not explicitly switched off is
        ' included here.
        Dim titleLbls As IEnumerable(Of LabelEx) = _
            DravaLia.Utility.SharedControl.GetChildControls(Me).OfType(Of LabelEx) _
            .Where(Function(x) x.IsDefaultTitleLabel)
        For Each lbl As LabelEx In titleLbls
            SetDefaultTitleLabelProperty(lbl)
        Next

    End Sub

    ''' <summary>
    ''' Public so a single label, such as one created after Load, can be styled directly, since the
    ''' Load pass only saw the labels present then.
    ''' </summary>
    Public Sub SetDefaultTitleLabelProperty(lbl As LabelEx)
        If Me.DesignMode = True Then Exit Sub

        lbl.LabelStyle = LabelExBase.LabelStyleList.ByPattern
        lbl.LabelFillMode = LabelExBase.LabelFillModeList.TitleOnly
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
        lbl.PatternBorderSizeA = 1
        lbl.PatternBorderSizeB = 1
        lbl.Font = New Font("MS UI Gothic", 12, FontStyle.Bold)
    End Sub

    Private Sub SetNamesLabelProperty()

        If Me.DesignMode = True Then Exit Sub

        ' Unlike the other two label styles there is no single-label overload, so the names style
        ' is applied only from Load.
        Dim titleLbls As IEnumerable(Of LabelEx) = _
            DravaLia.Utility.SharedControl.GetChildControls(Me).OfType(Of LabelEx) _
            .Where(Function(x) x.IsNamesLabel)
        For Each lbl As LabelEx In titleLbls
            lbl.LabelStyle = LabelExBase.LabelStyleList.ByPattern
            lbl.LabelFillMode = LabelExBase.LabelFillModeList.TitleOnly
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
            lbl.PatternBorderSizeA = 1
            lbl.PatternBorderSizeB = 1
            lbl.Font = New Font("MS UI Gothic", 12, FontStyle.Bold)
        Next

    End Sub

    Public Sub SetMustTitleLabelProperty()

        If Me.DesignMode = True Then Exit Sub

        Dim titleLbls As IEnumerable(Of LabelEx) = _
            DravaLia.Utility.SharedControl.GetChildControls(Me).OfType(Of LabelEx) _
            .Where(Function(x) x.IsMustTitleLabel)
        For Each lbl As LabelEx In titleLbls
            SetMustTitleLabelProperty(lbl)
        Next

    End Sub

    Public Sub SetMustTitleLabelProperty(lbl As LabelEx)
        If Me.DesignMode = True Then Exit Sub

        lbl.LabelStyle = LabelExBase.LabelStyleList.ByPattern
        lbl.LabelFillMode = LabelExBase.LabelFillModeList.TitleOnly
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
        lbl.PatternBorderSizeA = 1
        lbl.PatternBorderSizeB = 1
        lbl.PatternForeColorA = Color.White
        lbl.PatternForeColorB = Color.Black
        lbl.PatternForeColorC = Color.Black

        lbl.Font = New Font("MS UI Gothic", 12, FontStyle.Bold)

    End Sub

    Private Sub SetTabControl()

        If Me.DesignMode = True Then Exit Sub


        ' Every TabControl, including TabControlEx, gets the same font family at 12 points in
        ' regular style.
        Dim tabs = DravaLia.Utility.SharedControl.GetChildControls(Me) _
          .OfType(Of TabControl) _
          .Select(Function(x) x)

        For Each tab As TabControl In tabs
            tab.Font = New Font("MS UI Gothic", 12)
        Next

    End Sub


    Private Sub SetDataGridView()

        If Me.DesignMode = True Then Exit Sub

        Dim dgvs = DravaLia.Utility.SharedControl.GetChildControls(Me) _
            .OfType(Of DataGridView) _
            .Select(Function(x) x)
        For Each dgv In dgvs

            For i As Integer = 0 To dgv.Columns.Count - 1
                ' Padding is a structure and the property returns a copy, so the whole changed
                ' value must be assigned back to reach the cell style.
                Dim currentPadding As Padding = dgv.Columns(i).DefaultCellStyle.Padding
                Dim newpadding = New Padding(currentPadding.Left, currentPadding.Top, currentPadding.Right, currentPadding.Bottom)

                ' Only text box columns with no left padding change, e.g. (0,2,0,2) becomes
                ' (4,2,0,2) while (6,2,0,2) is left alone, so running the pass twice changes
                ' nothing more.
                If TypeOf (dgv.Columns(i)) Is DataGridViewTextBoxColumn _
                AndAlso newpadding.Left = 0 Then
                    newpadding.Left = 4
                    dgv.Columns(i).DefaultCellStyle.Padding = newpadding
                End If
            Next

            ' Header and cell fonts are replaced with a 9-point font on every grid, overriding
            ' designer settings.
            dgv.ColumnHeadersDefaultCellStyle.Font = New Font("MS UI Gothic", 9)
            dgv.DefaultCellStyle.Font = New Font("MS UI Gothic", 9)
        Next

    End Sub


    '■フォーム関連の定型処理

    ''' <summary>
    ''' 実行時の変数を保持する
    ''' </summary>
    <Browsable(False)>
    Public Overloads Property SharedInfo() As MyApplication.SharedInformation
        Get
            Return _sharedInfo
        End Get
        Set(value As MyApplication.SharedInformation)
            ' The typed field and the base form's SharedInfo receive the same object, so code
            ' reading either property sees the assignment.
            _sharedInfo = value
            MyBase.SharedInfo = value
        End Set
    End Property


End Class
End Namespace

' Base form that restyles its child controls when it loads. The Load handler applies default
' title, item name and required title styles to LabelEx controls according to their flags, then
' sets TabControl fonts and DataGridView fonts and padding. Order matters: a label with several
' flags ends up with the style applied last, so required title beats item name, which beats
' default title. Every styling method returns at once in design mode, so the designer shows the
' controls' own settings. SharedInfo keeps a typed copy here and also passes the value to the
' base.
Imports SmartCatTools.MyApplication

Namespace Forms
Public Class FormEx
    Inherits DravaLia.Forms.FormExBase

    ''' <summary>
    ''' Typed copy of the shared information, set only through SharedInfo below.
    ''' </summary>
    Private _sharedInfo As SharedInformation = Nothing

    ''' <summary>
    ''' Shadows the base property: the setter writes both this field and the base, but the getter
    ''' returns only this field, so a value set directly on the base is not seen here.
    ''' </summary>
    Public Shadows Property SharedInfo() As SharedInformation
        Set(ByVal value As SharedInformation)
            _sharedInfo = value
            MyBase.SharedInfo = value
        End Set
        Get
            Return _sharedInfo
        End Get
    End Property

    ''' <summary>
    ''' Order is significant because later steps overwrite label properties set by earlier ones.
    ''' </summary>
    Private Sub FormEx_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        SetDefaultTitleLabelProperty()
        SetNamesLabelProperty()
        SetMustTitleLabelProperty()
        SetTabControl()
        SetDataGridView()
    End Sub

    Public Sub SetDefaultTitleLabelProperty()
        If Me.DesignMode = True Then Exit Sub

        ' Because IsDefaultTitleLabel starts True, this picks up every LabelEx that has not turned
        ' the flag off.
        Dim lblTarget As IEnumerable(Of LabelEx) = _
                              From ct In DravaLia.Utility.SharedControl.GetChildControls(Me).OfType(Of LabelEx)() _
                              Where ct.IsDefaultTitleLabel = True

        For Each lbl As LabelEx In lblTarget
            SetDefaultTitleLabelProperty(lbl)
        Next
    End Sub

    ''' <summary>
    ''' Public so a label created after Load can be given the same style; it checks design mode
    ''' itself because it can be called directly.
    ''' </summary>
    Public Sub SetDefaultTitleLabelProperty(ByVal lbl As LabelEx)

        If Me.DesignMode = True Then Exit Sub


        lbl.LabelStyle = LabelEx.LabelStyleList.Style10
        lbl.LabelFillMode = LabelEx.LabelFillModeList.FillOff
        lbl.Padding = New Padding(3, 0, 0, 0)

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

        lbl.Font = New System.Drawing.Font("MS UI Gothic", 12, System.Drawing.FontStyle.Bold)

    End Sub

    ''' <summary>
    ''' Private and applied only during Load; unlike the other two label styles, it has no overload
    ''' for a single label.
    ''' </summary>
    Private Sub SetNamesLabelProperty()
        If Me.DesignMode = True Then Exit Sub

        Dim lblTarget As IEnumerable(Of LabelEx) = _
                             From ct In DravaLia.Utility.SharedControl.GetChildControls(Me).OfType(Of LabelEx)() _
                             Where ct.IsNamesLabel = True

        Dim lbl As LabelEx
        For Each lbl In lblTarget
            lbl.LabelStyle = LabelEx.LabelStyleList.Style10
            lbl.LabelFillMode = LabelEx.LabelFillModeList.FillOff
            lbl.Padding = New Padding(3, 0, 0, 0)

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

            lbl.Font = New System.Drawing.Font("MS UI Gothic", 12, System.Drawing.FontStyle.Bold)

        Next
    End Sub

    Public Sub SetMustTitleLabelProperty()
        If Me.DesignMode = True Then Exit Sub

        Dim lblTarget As IEnumerable(Of LabelEx) = _
                      From ct In DravaLia.Utility.SharedControl.GetChildControls(Me).OfType(Of LabelEx)() _
                      Where ct.IsMustTitleLabel = True

        For Each lbl As LabelEx In lblTarget
            SetMustTitleLabelProperty(lbl)
        Next
    End Sub

    ''' <summary>
    ''' Foreground A ends up White and B and C Black; the later assignments below override the
    ''' earlier ones.
    ''' </summary>
    Public Sub SetMustTitleLabelProperty(ByVal lbl As LabelEx)

        If Me.DesignMode = True Then Exit Sub


        lbl.LabelStyle = LabelEx.LabelStyleList.Style10
        lbl.LabelFillMode = LabelEx.LabelFillModeList.FillOff
        lbl.Padding = New Padding(3, 0, 0, 0)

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

        lbl.Font = New System.Drawing.Font("MS UI Gothic", 12, System.Drawing.FontStyle.Bold)
    End Sub

    Private Sub SetTabControl()
        If Me.DesignMode = True Then Exit Sub

        Dim tbTarget As IEnumerable(Of TabControl) = _
                             From ct In DravaLia.Utility.SharedControl.GetChildControls(Me).OfType(Of TabControl)() _
                             Select ct

        For Each tc As TabControl In tbTarget
            ' Each TabControl found, including any TabControlEx, gets a 12 point font in place of
            ' its designer font.
            tc.Font = New System.Drawing.Font("MS UI Gothic", 12)
        Next
    End Sub

    Private Sub SetDataGridView()
        If Me.DesignMode = True Then Exit Sub

        Dim dgvTarget As IEnumerable(Of DataGridView) = _
                             From ct In DravaLia.Utility.SharedControl.GetChildControls(Me).OfType(Of DataGridView)() _
                             Select ct

        For Each dgv As DataGridView In dgvTarget
            ' Only columns present at Load are adjusted; columns added later keep their own
            ' padding.
            For colNo As Integer = 0 To dgv.Columns.Count - 1

                Dim colPadding As Padding = dgv.Columns(colNo).DefaultCellStyle.Padding

                ' 余白がTextBoxColumnに標準で追加される分（4ptと言われている）加味されているのかを確認
                Dim cellPadding As Padding = New Padding( _
                          colPadding.Left, colPadding.Top, colPadding.Right, colPadding.Bottom)

                ' Only text box columns with zero left padding change, e.g. (0, 2, 0, 2) becomes
                ' (4, 2, 0, 2); a column already set to 6 keeps 6.
                If TypeOf (dgv.Columns(colNo)) Is DataGridViewTextBoxColumn AndAlso
                   cellPadding.Left = 0 Then
                    cellPadding.Left = 4
                    dgv.Columns(colNo).DefaultCellStyle.Padding = cellPadding
                End If

            Next

            ' Grids get 9 point header and cell fonts, smaller than the 12 point used for labels
            ' and tabs.
            dgv.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("MS UI Gothic", 9)
            dgv.DefaultCellStyle.Font = New System.Drawing.Font("MS UI Gothic", 9)

        Next
    End Sub

End Class
End Namespace

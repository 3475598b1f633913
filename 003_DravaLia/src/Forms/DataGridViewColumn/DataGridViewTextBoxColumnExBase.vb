Imports System.ComponentModel
Imports DravaLia.Intfs
Imports DravaLia.EnumType

Namespace Forms.DataGridViewColumn
    ''' <summary>
    ''' DataGridViewExBase用のテキスト列。入力チェック、自動書式、検索、コンボ列との連動の設定を持ちます。
    ''' </summary>
    <ToolboxBitmap(GetType(DataGridViewTextBoxColumn))>
    Public Class DataGridViewTextBoxColumnExBase
        Inherits DataGridViewTextBoxColumn
        Implements IControlSearch, IDeleteEmptyRows, IInputGridColumn, IGridItemLink

        Public Enum AutoFormatList
            None
            Numeric
            PadZero
            ZipCode
            DateYYYYMMDD
            DateYYYYMM
            DateYYMMDD
            DateMMDD
            UserFormat
            PadRightSpace
            TrimStartPadRightSpace
        End Enum

        Public Enum ErrorCheckTypeList
            None
            Number
            Numeric
            NarrowChar
            WideChar
            LowerNarrowChar
            UpperNarrowChar
            DateYYYYMMDD
            DateYYYYMM
            DateYYMMDD
            DateMMDD
        End Enum

        Public Enum RangeCheckTypeList
            OverToUnder
            OverToDown
            UpToUnder
            UpToDown
        End Enum

        Public Event ControlSearching(sender As Object, e As ControlSearchingEventArgs) Implements IControlSearch.ControlSearching
        Public Event ControlSearched(sender As Object, e As ControlSearchedEventArgs) Implements IControlSearch.ControlSearched
        Public Event UserControlSearch(sender As Object, e As UserControlSearchEventArgs) Implements IControlSearch.UserControlSearch
        Public Event SemiAutoSearch(sender As Object, e As SemiAutoSearchEventArgs) Implements IControlSearch.SemiAutoSearch

        Private ReadOnly _easySearchParams As New EasySearchWindowParams

        <DefaultValue(""), Category("Extend - 連動")>
        Public Property LinkComboColumnName As String = ""
        <DefaultValue(GetType(ImeMode), "NoControl"), Category("Extend - 入力")>
        Public Property ImeMode As ImeMode = ImeMode.NoControl
        <DefaultValue(GetType(AutoFormatList), "None"), Category("Extend - 入力")>
        Public Property IsAutoFormat As AutoFormatList = AutoFormatList.None
        <DefaultValue(False), Category("Extend - 入力")>
        Public Property IsShortCutInput As Boolean = False
        <DefaultValue(True), Category("Extend - 入力")>
        Public Property IsMaxLengthSJis As Boolean = True
        <DefaultValue(False), Category("Extend - 入力")>
        Public Property IsMaxLengthAutoMove As Boolean = False
        <DefaultValue(False), Category("Extend - 入力")>
        Public Property IsAutoCast As Boolean = False
        <DefaultValue(False), Category("Extend - チェック")>
        Public Property IsMustInput As Boolean = False
        <DefaultValue(GetType(ErrorCheckTypeList), "None"), Category("Extend - チェック")>
        Public Property ErrorCheckType As ErrorCheckTypeList = ErrorCheckTypeList.None
        <DefaultValue(0), Category("Extend - チェック")>
        Public Property MinInputLength As Integer = 0
        <DefaultValue(GetType(RangeCheckTypeList), "OverToUnder"), Category("Extend - チェック")>
        Public Property RangeCheckType As RangeCheckTypeList = RangeCheckTypeList.OverToUnder
        <DefaultValue(""), Category("Extend - チェック")>
        Public Property RangeMinValue As String = ""
        <DefaultValue(""), Category("Extend - チェック")>
        Public Property RangeMaxValue As String = ""
        <DefaultValue(False), Category("Extend - チェック")>
        Public Property IsUniqueInput As Boolean = False
        <DefaultValue(False), Category("Extend - チェック")>
        Public Property IsNumericMinus As Boolean = False
        <DefaultValue(0), Category("Extend - チェック")>
        Public Property MaxNumericSeisu As Integer = 0
        <DefaultValue(0), Category("Extend - チェック")>
        Public Property MaxNumericSyosu As Integer = 0
        ''' <summary>空行削除で空とみなす値</summary>
        <DefaultValue(""), Category("Extend - 動作")>
        Public Property IsJudgeDeleteEmptyValue As String = ""
        <DefaultValue(True), Category("Extend - 動作")>
        Public Property CellTabStop As Boolean = True Implements IInputGridColumn.CellTabStop
        <DefaultValue(True), Category("Extend - 連動")>
        Public Property IsMustLinkExcute As Boolean = True Implements IGridItemLink.IsMustLinkExcute
        <DefaultValue(GetType(DataGridViewColumnShowSearchIcon), "Default"), Category("Extend - 検索")>
        Public Property ShowSearchIcon As DataGridViewColumnShowSearchIcon = DataGridViewColumnShowSearchIcon.Default
        <DefaultValue(GetType(ControlSearchModeList), "None"), Category("Extend - 検索")>
        Public Property ControlSearchMode As ControlSearchModeList = ControlSearchModeList.None Implements IControlSearch.ControlSearchMode

        <Browsable(False)>
        Public ReadOnly Property IsAutoLink As Boolean Implements IGridItemLink.IsAutoLink
            Get
                Return LinkComboColumnName.Length <> 0
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property EasySearchParams As EasySearchWindowParams Implements IControlSearch.EasySearchParams
            Get
                Return _easySearchParams
            End Get
        End Property

        Public Function IsEmptyValue(value As Object) As Boolean Implements IDeleteEmptyRows.IsEmptyValue
            Return value Is Nothing OrElse IsDBNull(value) OrElse value.ToString = IsJudgeDeleteEmptyValue
        End Function

        Public Sub ControlSearchExcute() Implements IControlSearch.ControlSearchExcute
            DataGridViewColumnSearch.Excute(Me, ControlSearchMode, _easySearchParams)
        End Sub

        Protected Friend Sub SearchIconClickAddHandler(ctl As LabelExBase) Implements IControlSearch.SearchIconClickAddHandler
            AddHandler ctl.SearchIconClick, AddressOf CallSearchIconClick
        End Sub

        Public Sub CallSearchIconClick(sender As Object, e As SearchIconClickEventArgs) Implements IControlSearch.CallSearchIconClick
            If DataGridView IsNot Nothing AndAlso DataGridView.CurrentCell IsNot Nothing AndAlso DataGridView.CurrentCell.ColumnIndex = Index Then ControlSearchExcute()
        End Sub
    End Class
End Namespace

Imports System.ComponentModel
Imports DravaLia.Intfs
Imports DravaLia.EnumType

Namespace Forms.DataGridViewColumn
    ''' <summary>
    ''' DataGridViewExBase用のコンボボックス列。必須選択、複数列表示、検索、テキスト列との連動の設定を持ちます。
    ''' </summary>
    <ToolboxBitmap(GetType(DataGridViewComboBoxColumn))>
    Public Class DataGridViewComboBoxColumnExBase
        Inherits DataGridViewComboBoxColumn
        Implements IControlSearch, IDeleteEmptyRows, IInputGridColumn, IGridItemLink

        Public Event ControlSearching(sender As Object, e As ControlSearchingEventArgs) Implements IControlSearch.ControlSearching
        Public Event ControlSearched(sender As Object, e As ControlSearchedEventArgs) Implements IControlSearch.ControlSearched
        Public Event UserControlSearch(sender As Object, e As UserControlSearchEventArgs) Implements IControlSearch.UserControlSearch
        Public Event SemiAutoSearch(sender As Object, e As SemiAutoSearchEventArgs) Implements IControlSearch.SemiAutoSearch

        Private ReadOnly _easySearchParams As New EasySearchWindowParams
        Private ReadOnly _multiColumnSetting1 As New ComboMultiColumnSetting
        Private ReadOnly _multiColumnSetting2 As New ComboMultiColumnSetting
        Private ReadOnly _multiColumnSetting3 As New ComboMultiColumnSetting
        Private ReadOnly _multiColumnSetting4 As New ComboMultiColumnSetting

        <DefaultValue(""), Category("Extend - 連動")>
        Public Property LinkTextColumnName As String = ""
        <DefaultValue(GetType(ComboBoxStyle), "DropDownList"), Category("Extend - 入力")>
        Public Property DropDownStyle As ComboBoxStyle = ComboBoxStyle.DropDownList
        <DefaultValue(False), Category("Extend - 入力")>
        Public Property IsMultiColumn As Boolean = False
        <DefaultValue(False), Category("Extend - チェック")>
        Public Property IsMustSelect As Boolean = False
        <DefaultValue(True), Category("Extend - 動作")>
        Public Property CellTabStop As Boolean = True Implements IInputGridColumn.CellTabStop
        <DefaultValue(True), Category("Extend - 連動")>
        Public Property IsMustLinkExcute As Boolean = True Implements IGridItemLink.IsMustLinkExcute
        <DefaultValue(GetType(DataGridViewColumnShowSearchIcon), "Default"), Category("Extend - 検索")>
        Public Property ShowSearchIcon As DataGridViewColumnShowSearchIcon = DataGridViewColumnShowSearchIcon.Default
        <DefaultValue(GetType(ControlSearchModeList), "None"), Category("Extend - 検索")>
        Public Property ControlSearchMode As ControlSearchModeList = ControlSearchModeList.None Implements IControlSearch.ControlSearchMode

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Category("Extend - 複数列")>
        Public ReadOnly Property MultiColumnSetting1 As ComboMultiColumnSetting
            Get
                Return _multiColumnSetting1
            End Get
        End Property
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Category("Extend - 複数列")>
        Public ReadOnly Property MultiColumnSetting2 As ComboMultiColumnSetting
            Get
                Return _multiColumnSetting2
            End Get
        End Property
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Category("Extend - 複数列")>
        Public ReadOnly Property MultiColumnSetting3 As ComboMultiColumnSetting
            Get
                Return _multiColumnSetting3
            End Get
        End Property
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Category("Extend - 複数列")>
        Public ReadOnly Property MultiColumnSetting4 As ComboMultiColumnSetting
            Get
                Return _multiColumnSetting4
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property IsAutoLink As Boolean Implements IGridItemLink.IsAutoLink
            Get
                Return LinkTextColumnName.Length <> 0
            End Get
        End Property

        <Browsable(False)>
        Public ReadOnly Property EasySearchParams As EasySearchWindowParams Implements IControlSearch.EasySearchParams
            Get
                Return _easySearchParams
            End Get
        End Property

        Public Function IsEmptyValue(value As Object) As Boolean Implements IDeleteEmptyRows.IsEmptyValue
            Return value Is Nothing OrElse IsDBNull(value) OrElse value.ToString.Length = 0
        End Function

        Public Sub ControlSearchExcute() Implements IControlSearch.ControlSearchExcute
            If _easySearchParams.SearchDataSource Is Nothing Then _easySearchParams.SearchDataSource = DataSource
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

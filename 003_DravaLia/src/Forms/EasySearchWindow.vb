Imports System.ComponentModel
Imports DravaLia.Intfs

Namespace Forms
    ''' <summary>
    ''' かんたん検索画面。EsParams.SearchDataSourceの一覧を検索文字列で絞り込み、選択した行の値を
    ''' EsParams.ResultSelectValueに返します(IEasySearchWindowParamsReaderを実装した行は
    ''' DefaultResultMemberのプロパティ値、それ以外は先頭列の値)。閉じただけの場合はIsSearchCancel=Trueです。
    ''' </summary>
    Public Class EasySearchWindow
        Inherits Form

        Private ReadOnly _txtSearch As New TextBox
        Private WithEvents _btnSearch As New Button
        Private WithEvents _dgvList As New DataGridView
        Private WithEvents _btnOK As New Button
        Private WithEvents _btnCancel As New Button

        Public Property EsParams As EasySearchWindowParams
        ''' <summary>検索文字列を受け取り検索結果の一覧を返す処理(Nothingを返した場合はSearchDataSourceを使用)</summary>
        Public Property SemiAutoSearchExcute As Func(Of Object, IList)

        Public Sub New()
            Me.Text = "かんたん検索"
            Me.StartPosition = FormStartPosition.CenterParent
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Me.KeyPreview = True
            Me.ClientSize = New Size(480, 360)
            _txtSearch.SetBounds(12, 12, 375, 20)
            _btnSearch.SetBounds(393, 10, 75, 24)
            _btnSearch.Text = "検索"
            _dgvList.SetBounds(12, 42, 456, 270)
            _dgvList.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            _dgvList.ReadOnly = True
            _dgvList.AllowUserToAddRows = False
            _dgvList.AllowUserToDeleteRows = False
            _dgvList.MultiSelect = False
            _dgvList.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            _dgvList.RowHeadersVisible = False
            _btnOK.SetBounds(312, 322, 75, 26)
            _btnOK.Text = "選択"
            _btnCancel.SetBounds(393, 322, 75, 26)
            _btnCancel.Text = "キャンセル"
            _btnOK.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
            _btnCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
            Me.CancelButton = _btnCancel
            Me.Controls.AddRange(New Control() {_txtSearch, _btnSearch, _dgvList, _btnOK, _btnCancel})
        End Sub

        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            EsParams.IsSearchCancel = True
            ExcuteSearch()
        End Sub

        Private Sub ExcuteSearch()
            Dim src As IList = Nothing
            If SemiAutoSearchExcute IsNot Nothing Then src = SemiAutoSearchExcute(_txtSearch.Text)
            If src Is Nothing AndAlso EsParams.SearchDataSource IsNot Nothing Then src = ListBindingHelper.GetList(EsParams.SearchDataSource)
            Dim items As New List(Of Object)
            If src IsNot Nothing Then
                For Each item As Object In src
                    If _txtSearch.Text.Length = 0 OrElse IsMatch(item, _txtSearch.Text) Then items.Add(item)
                Next
            End If
            _dgvList.DataSource = Nothing
            If items.Count = 0 Then Exit Sub
            If IsSimple(items(0)) Then
                _dgvList.DataSource = items.Select(Function(x) New With {.Value = x}).ToList()
            Else
                ' 行の型で一覧を作り、その型のプロパティを列として表示する
                Dim typed As IList = DirectCast(Activator.CreateInstance(GetType(List(Of )).MakeGenericType(items(0).GetType())), IList)
                For Each item In items
                    typed.Add(item)
                Next
                _dgvList.DataSource = typed
            End If
        End Sub

        Private Shared Function IsSimple(item As Object) As Boolean
            Return TypeOf item Is String OrElse item.GetType().IsPrimitive OrElse TypeOf item Is Decimal OrElse TypeOf item Is Date
        End Function

        Private Shared Function IsMatch(item As Object, text As String) As Boolean
            If item Is Nothing Then Return False
            If IsSimple(item) Then Return item.ToString().Contains(text)
            For Each pd As PropertyDescriptor In TypeDescriptor.GetProperties(item)
                Dim v As Object = pd.GetValue(item)
                If v IsNot Nothing AndAlso v.ToString().Contains(text) Then Return True
            Next
            Return False
        End Function

        Private Sub SelectCurrent()
            If _dgvList.CurrentRow Is Nothing Then Exit Sub
            Dim item As Object = _dgvList.CurrentRow.DataBoundItem
            Dim prop = TypeDescriptor.GetProperties(item)
            If TypeOf item Is IEasySearchWindowParamsReader Then
                Dim member As String = DirectCast(item, IEasySearchWindowParamsReader).ReadEasySearchWindowParams().DefaultResultMember
                EsParams.ResultSelectValue = prop(member).GetValue(item)
            Else
                EsParams.ResultSelectValue = _dgvList.CurrentRow.Cells(0).Value
            End If
            EsParams.IsSearchCancel = False
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End Sub

        Private Sub _btnSearch_Click(sender As Object, e As EventArgs) Handles _btnSearch.Click
            ExcuteSearch()
        End Sub

        Private Sub _btnOK_Click(sender As Object, e As EventArgs) Handles _btnOK.Click
            SelectCurrent()
        End Sub

        Private Sub _dgvList_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles _dgvList.CellDoubleClick
            If e.RowIndex >= 0 Then SelectCurrent()
        End Sub

        Private Sub _btnCancel_Click(sender As Object, e As EventArgs) Handles _btnCancel.Click
            Me.Close()
        End Sub

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
            If keyData = Keys.Enter Then
                If _txtSearch.Focused Then ExcuteSearch() Else SelectCurrent()
                Return True
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function
    End Class
End Namespace

Imports DravaLia.EnumType

Namespace Forms.DataGridViewColumn
    ''' <summary>
    ''' 拡張列の検索処理(かんたん検索、カレンダー)。結果はグリッドの現在セルに書き込み、
    ''' 前後にグリッドのColumnControlSearching/ColumnControlSearchedイベントを発生させます。
    ''' </summary>
    Friend Class DataGridViewColumnSearch
        Friend Shared Sub Excute(col As System.Windows.Forms.DataGridViewColumn, mode As ControlSearchModeList, esParams As EasySearchWindowParams)
            Dim grid As DataGridViewExBase = TryCast(col.DataGridView, DataGridViewExBase)
            If grid Is Nothing OrElse grid.CurrentCell Is Nothing Then Exit Sub
            If mode = ControlSearchModeList.UserSearch Then
                grid.OnColumnUserControlSearch(New ColumnUserControlSearchEventArgs(col))
                Exit Sub
            End If
            grid.OnColumnControlSearching(New ColumnControlSearchingEventArgs(col))
            Dim cell As DataGridViewCell = grid.CurrentCell
            Select Case mode
                Case ControlSearchModeList.EasySearch
                    Using ew As New EasySearchWindow
                        ew.EsParams = esParams
                        ew.ShowDialog(grid.FindForm)
                        If Not esParams.IsSearchCancel Then cell.Value = esParams.ResultSelectValue
                    End Using
                Case ControlSearchModeList.CalendarSearch
                    Using cw As New CalendarWindow
                        Dim dat As DateTime
                        If cell.Value IsNot Nothing AndAlso DateTime.TryParse(cell.Value.ToString, dat) Then cw.InitDateToDate = dat
                        cw.ShowDialog(grid.FindForm)
                        If cw.IsDateSelect Then cell.Value = cw.SelectDateToString
                    End Using
            End Select
            grid.OnColumnControlSearched(New ColumnControlSearchedEventArgs(col))
        End Sub
    End Class
End Namespace

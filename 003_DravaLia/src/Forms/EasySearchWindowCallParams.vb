Namespace Forms
    ''' <summary>
    ''' 行（エンティティ）が簡易検索ウィンドウに返す表示項目と戻り値の項目
    ''' </summary>
    Public Class EasySearchWindowCallParams

        Private _searchItems As New List(Of EasySearchWindowParamItems)

        ''' <summary>選択時に戻り値とするプロパティ名</summary>
        Public Property DefaultResultMember As String

        ''' <summary>表示項目</summary>
        Public ReadOnly Property SearchItems As List(Of EasySearchWindowParamItems)
            Get
                Return _searchItems
            End Get
        End Property

        ''' <summary>表示項目を設定します。</summary>
        Public Sub SetSearchItems(items As List(Of EasySearchWindowParamItems))
            _searchItems = If(items, New List(Of EasySearchWindowParamItems))
        End Sub

    End Class
End Namespace

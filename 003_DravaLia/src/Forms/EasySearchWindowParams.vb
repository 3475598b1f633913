Namespace Forms
    ''' <summary>
    ''' 簡易検索ウィンドウへの受け渡し情報
    ''' </summary>
    Public Class EasySearchWindowParams

        ''' <summary>検索元データ（IList またはデータソース）</summary>
        Public Property SearchDataSource As Object

        ''' <summary>検索がキャンセルされた場合 True</summary>
        Public Property IsSearchCancel As Boolean

        ''' <summary>選択された値</summary>
        Public Property ResultSelectValue As Object

    End Class
End Namespace

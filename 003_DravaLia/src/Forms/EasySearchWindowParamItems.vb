Namespace Forms
    ''' <summary>
    ''' 簡易検索ウィンドウの 1 列分の表示項目
    ''' </summary>
    Public Class EasySearchWindowParamItems

        ''' <summary>列見出し</summary>
        Public Property Text As String

        ''' <summary>表示するプロパティ名</summary>
        Public Property DataPropertyName As String

        ''' <summary>列の幅</summary>
        Public Property Width As Integer

    End Class
End Namespace

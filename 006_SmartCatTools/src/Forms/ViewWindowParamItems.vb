' Describes one search-window column or keyword: a title, the entity property it binds to, and a
' display width that defaults to 100. ExpandableObjectConverter lets a property grid expand it in
' place. Each DefaultValue matches its initializer, so unchanged values are not serialized.
Imports System.ComponentModel

Namespace Forms
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ViewWindowParamItems
        Public Sub New()

        End Sub
        '検索キーワード・表示項目の論理タイトル
        <Browsable(True), DefaultValue(""), Description("検索キーワード・表示項目の論理タイトルを取得または設定します"), Category("Extend - その他")>
        Public Property Text As String = ""
        '検索ソースに指定されたエンティティのプロパティ名
        <Browsable(True), DefaultValue(""), Description("検索ソースに指定されたエンティティのプロパティ名を取得または設定します"), Category("Extend - その他")>
        Public Property DataPropertyName As String = ""
        '項目の表示幅
        <Browsable(True), DefaultValue(100), Description("項目の表示幅を取得または設定します"), Category("Extend - その他")>
        Public Property Width As Integer = 100
    End Class
End Namespace

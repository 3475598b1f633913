Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' 照会「窓」をカスタマイズするための項目定義クラス。
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
    Public Class ViewWindowParamItems

        ''' <summary>
        ''' 検索キーワード・表示項目の論理タイトル
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.DefaultValue(""), _
        System.ComponentModel.Description("検索キーワード・表示項目の論理タイトルを取得または設定します"), _
        System.ComponentModel.Category("Extend - その他")> _
        Public Property Text() As String = ""

        ''' <summary>
        ''' 検索ソースに指定されたエンティティのプロパティ名
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.DefaultValue(""), _
        System.ComponentModel.Description("検索ソースに指定されたエンティティのプロパティ名を取得または設定します"), _
        System.ComponentModel.Category("Extend - その他")> _
        Public Property DataPropertyName() As String = ""

        ''' <summary>
        ''' 項目の表示幅
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.DefaultValue(100), _
        System.ComponentModel.Description("項目の表示幅を取得または設定します"), _
        System.ComponentModel.Category("Extend - その他")> _
        Public Property Width() As Integer = 100

    End Class
End Namespace

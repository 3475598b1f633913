' Describes one display item: a title, the entity property it binds to and a display width.
' ExpandableObjectConverter lets the property grid expand an instance into these three editable
' fields, each shown under the "Extend - その他" category.
Imports System.ComponentModel

Namespace Forms
<TypeConverterAttribute(GetType(ExpandableObjectConverter))>
Public Class ViewWindowParamItems

    ''' <summary>
    ''' Initializers match the DefaultValue attributes (empty, empty, 100), so the designer writes
    ''' only changed values.
    ''' </summary>
    Private _text As String = ""
    Private _dataPropertyName As String = ""
    Private _width As Integer = 100

    <Browsable(True), DefaultValue(""),
    Description("検索キーワード・表示項目の論理タイトルを取得または設定します"),
    Category("Extend - その他")>
    Public Property [Text]() As String
        Get
            Return _text
        End Get
        Set(value As String)
            _text = value
        End Set
    End Property

    <Browsable(True), DefaultValue(""),
    Description("検索ソースに指定されたエンティティのプロパティ名を取得または設定します"),
    Category("Extend - その他")>
    Public Property [DataPropertyName]() As String
        Get
            Return _dataPropertyName
        End Get
        Set(value As String)
            _dataPropertyName = value
        End Set
    End Property

    <Browsable(True), DefaultValue(100),
    Description("項目の表示幅を取得または設定します"),
    Category("Extend - その他")>
    Public Property [Width]() As Integer
        Get
            Return _width
        End Get
        Set(value As Integer)
            _width = value
        End Set
    End Property

End Class
End Namespace

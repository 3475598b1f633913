' Holds three designer-editable settings for one item: a title, an entity property name and a
' display width. The property grid can expand an instance in place to edit them.
Imports System.ComponentModel

Namespace Forms
    ''' <summary>
    ''' ExpandableObjectConverter makes the property grid show an instance as an expandable node
    ''' with these properties as children.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ViewWindowParamItems

        ''' <summary>
        ''' Each field's initial value matches its DefaultValue attribute, so the designer treats
        ''' unchanged values as defaults and does not serialize them.
        ''' </summary>
        Private _text As String = ""
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.DefaultValue("")> _
        <System.ComponentModel.Description("検索キーワード・表示項目の論理タイトルを取得または設定します")> _
        <System.ComponentModel.Category("Extend - その他")> _
        Public Property Text() As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = value
            End Set
        End Property

        Private _dataPropertyName As String = ""
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.DefaultValue("")> _
        <System.ComponentModel.Description("検索ソースに指定されたエンティティのプロパティ名を取得または設定します")> _
        <System.ComponentModel.Category("Extend - その他")> _
        Public Property DataPropertyName() As String
            Get
                Return _dataPropertyName
            End Get
            Set(ByVal value As String)
                _dataPropertyName = value
            End Set
        End Property

        Private _width As Integer = 100
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.DefaultValue(100)> _
        <System.ComponentModel.Description("項目の表示幅を取得または設定します")> _
        <System.ComponentModel.Category("Extend - その他")> _
        Public Property Width() As Integer
            Get
                Return _width
            End Get
            Set(ByVal value As Integer)
                _width = value
            End Set
        End Property

    End Class
End Namespace

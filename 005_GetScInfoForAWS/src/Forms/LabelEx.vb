' Label type carrying three designer flags that FormEx reads on Load to choose a style.
' IsDefaultTitleLabel starts True and the other two False, so a newly placed label is styled as a
' default title unless switched off.
Imports System.ComponentModel
Imports DravaLia.Forms

Namespace Forms
Public Class LabelEx
    Inherits LabelExBase

    ''' <summary>
    ''' Each initializer matches its DefaultValue attribute, so the designer writes a flag into form
    ''' code only when it differs from that default.
    ''' </summary>
    Private _isDefaultTitleLabel As Boolean = True
    Private _isMustTitleLabel As Boolean = False
    Private _isNamesLabel As Boolean = False

    <Browsable(True), DefaultValue(True),
    Description("このプロジェクトで使用する標準タイトルラベルならTrueを設定します。Trueが設定されるとコントロールが追加されたタイミングで強制的にプロパティを書き換えます。"),
    Category("Extend - 初期化")>
    Public Property [IsDefaultTitleLabel]() As Boolean
        Get
            Return _isDefaultTitleLabel
        End Get
        Set(value As Boolean)
            _isDefaultTitleLabel = value
        End Set
    End Property

    <Browsable(True), DefaultValue(False),
    Description("このプロジェクトで使用する必須タイトルラベルならTrueを設定します。Trueが設定されるとコントロールが追加されたタイミングで強制的にプロパティを書き換えます。"),
    Category("Extend - 初期化")>
    Public Property [IsMustTitleLabel]() As Boolean
        Get
            Return _isMustTitleLabel
        End Get
        Set(value As Boolean)
            _isMustTitleLabel = value
        End Set
    End Property

    <Browsable(True), DefaultValue(False),
    Description("このプロジェクトで使用する標準項目名の表示ラベルならTrueを設定します。Trueが設定されるとコントロールが追加されたタイミングで強制的にプロパティを書き換えます。"),
    Category("Extend - 初期化")>
    Public Property [IsNamesLabel]() As Boolean
        Get
            Return _isNamesLabel
        End Get
        Set(value As Boolean)
            _isNamesLabel = value
        End Set
    End Property


End Class
End Namespace

' Label with three flags that FormEx reads on Load to choose one of its fixed styles; the class
' itself only stores them.
Imports System.ComponentModel

Namespace Forms
Public Class LabelEx
    Inherits DravaLia.Forms.LabelExBase
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Starts True, so every LabelEx gets the default title style unless this is switched off; the
    ''' other two flags start False.
    ''' </summary>
    Private _isDefaultTitleLabel As Boolean = True
    ''' <summary>このプロジェクトで使用する標準タイトルラベルならTrueを設定します。Trueが設定されるとコントロールが追加されたタイミングで強制的にプロパティを書き換えます。</summary>
    <Category("Extend - 初期化")> _
    <Description("このプロジェクトで使用する標準タイトルラベルならTrueを設定します。Trueが設定されるとコントロールが追加されたタイミングで強制的にプロパティを書き換えます。")> _
    <DefaultValue(True)> _
    <Browsable(True)> _
    Public Property IsDefaultTitleLabel() As Boolean
        Set(ByVal value As Boolean)
            _isDefaultTitleLabel = value
        End Set
        Get
            Return _isDefaultTitleLabel
        End Get
    End Property

    ''' <summary>
    ''' When True, FormEx applies the required title style after the others, so it wins over both.
    ''' </summary>
    Private _isMustTitleLabel As Boolean = False
    ''' <summary>このプロジェクトで使用する必須タイトルラベルならTrueを設定します。Trueが設定されるとコントロールが追加されたタイミングで強制的にプロパティを書き換えます。</summary>
    <Category("Extend - 初期化")> _
    <Description("このプロジェクトで使用する必須タイトルラベルならTrueを設定します。Trueが設定されるとコントロールが追加されたタイミングで強制的にプロパティを書き換えます。")> _
    <DefaultValue(False)> _
    <Browsable(True)> _
    Public Property IsMustTitleLabel() As Boolean
        Set(ByVal value As Boolean)
            _isMustTitleLabel = value
        End Set
        Get
            Return _isMustTitleLabel
        End Get
    End Property

    ''' <summary>
    ''' When True, FormEx applies the item name style after the default title style, so a label that
    ''' still has IsDefaultTitleLabel True ends up with this style.
    ''' </summary>
    Private _isNamesLabel As Boolean = False
    ''' <summary>このプロジェクトで使用する標準項目名の表示ラベルならTrueを設定します。Trueが設定されるとコントロールが追加されたタイミングで強制的にプロパティを書き換えます。</summary>
    <Category("Extend - 初期化")> _
    <Description("このプロジェクトで使用する標準項目名の表示ラベルならTrueを設定します。Trueが設定されるとコントロールが追加されたタイミングで強制的にプロパティを書き換えます。")> _
    <DefaultValue(False)> _
    <Browsable(True)> _
    Public Property IsNamesLabel() As Boolean
        Set(ByVal value As Boolean)
            _isNamesLabel = value
        End Set
        Get
            Return _isNamesLabel
        End Get
    End Property
End Class
End Namespace

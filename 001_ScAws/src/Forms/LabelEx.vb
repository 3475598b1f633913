' A label carrying three designer-visible flags that FormEx reads on Load to pick one of its
' standard styles. The flags do not exclude one another. FormEx applies the title, name and
' required styles in that order, so the last matching style wins. Each DefaultValue attribute
' matches its initializer, so the designer only stores values that were changed.
Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' IsDefaultTitleLabel starts as True, so every new instance is styled as a title label unless
    ''' the flag is cleared.
    ''' </summary>
    Public Class LabelEx
        Inherits DravaLia.Forms.LabelExBase

        ''' <summary>
        ''' ラベルとして標準定義されているもの(フォーム上で有効なコントロール)かを設定する
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.DefaultValue(True), _
        System.ComponentModel.Description("このプロジェクトで使用する標準タイトルラベルならTrueを設定します。Trueが設定されるとコントロールが追加されたタイミングで強制的にプロパティを書き換えます。"), _
        System.ComponentModel.Category("Extend - 初期化")> _
        Public Property IsDefaultTitleLabel() As Boolean = True

        ''' <summary>
        ''' 必須タイトルラベルならTrueを設定
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.DefaultValue(False), _
        System.ComponentModel.Description("このプロジェクトで使用する必須タイトルラベルならTrueを設定します。Trueが設定されるとコントロールが追加されたタイミングで強制的にプロパティを書き換えます。"), _
        System.ComponentModel.Category("Extend - 初期化")> _
        Public Property IsMustTitleLabel() As Boolean = False


        ''' <summary>
        ''' 標準項目名の表示ラベルならTrueを設定
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.DefaultValue(False), _
        System.ComponentModel.Description("このプロジェクトで使用する標準項目名の表示ラベルならTrueを設定します。Trueが設定されるとコントロールが追加されたタイミングで強制的にプロパティを書き換えます。"), _
        System.ComponentModel.Category("Extend - 初期化")> _
        Public Property IsNamesLabel() As Boolean = False

    End Class
End Namespace

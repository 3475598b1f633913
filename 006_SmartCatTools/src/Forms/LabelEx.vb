' Label type that adds three Boolean flags, which FormEx reads on Load to choose a style.
' IsDefaultTitleLabel starts True and the other two start False, so a new LabelEx placed on a
' FormEx gets the title style unless that flag is cleared. A label with several flags receives
' each matching style in turn, and the last one applied wins. The DefaultValue attributes equal
' these initial values, so the designer writes out only flags that were changed.
Imports System.ComponentModel

Namespace Forms
    Public Class LabelEx
        Inherits DravaLia.Forms.LabelExBase

#Region "Class property"
        ''' <summary>このプロジェクトで使用する標準タイトルラベルならTrueを設定します。Trueが設定されるとコントロールが追加されたタイミングで強制的にプロパティを書き換えます。</summary>
        ''' <value>Boolean</value>
        ''' <returns>Boolean</returns>
        ''' <remarks></remarks>
        <DefaultValue(True)>
        <Browsable(True)>
        <Category("Extend - 初期化")>
        <Description("このプロジェクトで使用する標準タイトルラベルならTrueを設定します。Trueが設定されるとコントロールが追加されたタイミングで強制的にプロパティを書き換えます。")>
        Public Property IsDefaultTitleLabel As Boolean = True

        ''' <summary>このプロジェクトで使用する必須ラベルならTrueを設定します。Trueが設定されるとコントロールが追加されたタイミングで強制的にプロパティを書き換えます。</summary>
        ''' <value>Boolean</value>
        ''' <returns>Boolean</returns>
        ''' <remarks></remarks>
        <DefaultValue(False)>
        <Browsable(True)>
        <Category("Extend - 初期化")>
        <Description("このプロジェクトで使用する必須タイトルラベルならTrueを設定します。Trueが設定されるとコントロールが追加されたタイミングで強制的にプロパティを書き換えます。")>
        Public Property IsMustTitleLabel As Boolean = False

        ''' <summary>このプロジェクトで使用する項目名表示ラベルならTrueを設定します。Trueが設定されるとコントロールが追加されたタイミングで強制的にプロパティを書き換えます。</summary>
        ''' <value>Boolean</value>
        ''' <returns>Boolean</returns>
        ''' <remarks></remarks>
        <DefaultValue(False)>
        <Browsable(True)>
        <Category("Extend - 初期化")>
        <Description("このプロジェクトで使用する標準項目名の表示ラベルならTrueを設定します。Trueが設定されるとコントロールが追加されたタイミングで強制的にプロパティを書き換えます。")>
        Public Property IsNamesLabel As Boolean = False
#End Region
    End Class
End Namespace

Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' リンクラベル
    ''' </summary>
    ''' <remarks></remarks>
    Public Class LinkLabelEx
        Inherits LinkLabel

        ''' <summary>
        ''' 処理概要
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.DefaultValue(""), _
        System.ComponentModel.Description("処理の説明を設定します。メニュー下部にこの文字列が表示されます。"), _
        System.ComponentModel.Category("Extend - 初期化")> _
        Public Property SyoriInfo() As String = ""

    End Class
End Namespace

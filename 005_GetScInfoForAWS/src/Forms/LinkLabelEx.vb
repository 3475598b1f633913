' Link label deriving straight from the Windows Forms LinkLabel rather than a library base, adding
' only a designer-visible SyoriInfo text that defaults to empty.
Imports System.ComponentModel
Imports DravaLia.Forms

Namespace Forms
Public Class LinkLabelEx
    Inherits System.Windows.Forms.LinkLabel

    Private _syoriInfo As String = ""

    <Browsable(True), DefaultValue(""),
    Description("処理の説明を設定します。メニュー下部にこの文字列が表示されます。"),
    Category("Extend - 初期化")>
    Public Property [SyoriInfo]() As String
        Get
            Return _syoriInfo
        End Get
        Set(value As String)
            _syoriInfo = value
        End Set
    End Property

End Class
End Namespace

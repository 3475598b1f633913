' LinkLabel subclass that adds a SyoriInfo string shown in the designer. Its empty DefaultValue
' matches the field's initial value, so unchanged values are not serialized.
Imports System.ComponentModel

Namespace Forms
    Public Class LinkLabelEx
        Inherits System.Windows.Forms.LinkLabel

        Private _syoriInfo As String = ""

        <Browsable(True), DefaultValue(""), Description("処理の説明を設定します。メニュー下部にこの文字列が表示されます。"), Category("Extend - 初期化")>
        Public Property SyoriInfo() As String
            Get
                Return _syoriInfo
            End Get
            Set(value As String)
                _syoriInfo = value
            End Set
        End Property

    End Class
End Namespace

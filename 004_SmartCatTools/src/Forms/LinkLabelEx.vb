' Link label built directly on the WinForms LinkLabel rather than on the project's base controls;
' like ButtonEx, it adds only a stored SyoriInfo text.
Imports System.ComponentModel

Namespace Forms
Public Class LinkLabelEx
    Inherits System.Windows.Forms.LinkLabel

    Public Sub New()
        MyBase.New()
    End Sub

    Private _syoriInfo As String = ""
    ''' <summary>処理の説明を設定します。メニュー下部にこの文字列が表示されます。</summary>
    <Category("Extend - 初期化")> _
    <Description("処理の説明を設定します。メニュー下部にこの文字列が表示されます。")> _
    <DefaultValue("")> _
    <Browsable(True)> _
    Public Property SyoriInfo() As String
        Set(ByVal value As String)
            _syoriInfo = value
        End Set
        Get
            Return _syoriInfo
        End Get
    End Property
End Class
End Namespace

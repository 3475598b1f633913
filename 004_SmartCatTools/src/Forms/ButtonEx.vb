' Button that writes an info log entry naming itself and its form before each click is handled,
' and stores a SyoriInfo text.
Imports System.ComponentModel

Namespace Forms
Public Class ButtonEx
    Inherits DravaLia.Forms.ButtonExBase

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

    ''' <summary>
    ''' Runs on the base's ClickBefore event; the log carries the form's Text and Name as parameters
    ''' and the button's Text and Name in the message.
    ''' </summary>
    Private Sub ButtonEx_ClickBefore(ByVal sender As Object, ByVal e As DravaLia.Forms.ButtonClickBeforeEventArgs) Handles MyBase.ClickBefore

        Dim frm As Form = Me.FindForm

        Dim logparam As Hashtable
        logparam = LorvaNex.LogWriterUtility.LogAdd("画面名", frm.Text, Nothing)
        logparam = LorvaNex.LogWriterUtility.LogAdd("画面ID", frm.Name, logparam)

        LorvaNex.LogWriterUtility.LogInfo(Me.Text & "ボタン(" & Me.Name & ")が押下されました。", logparam)


    End Sub
End Class
End Namespace

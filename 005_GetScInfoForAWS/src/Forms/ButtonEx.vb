' Adds a designer-visible SyoriInfo text to the library button. It also logs each press through
' the base class's ClickBefore event, recording the form title and form name alongside the button
' text and name.
Imports System.ComponentModel
Imports DravaLia.Forms
Imports GetScInfoForAWS.MyApplication

Namespace Forms
Public Class ButtonEx
    Inherits ButtonExBase

    Private _syoriInfo As String = ""

    Public Sub New()
        MyBase.New()
    End Sub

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

    Private Sub ButtonEx_ClickBefore(sender As Object, e As ButtonClickBeforeEventArgs) Handles Me.ClickBefore
        ' FindForm returns Nothing when the button is not on a form, so this handler needs a
        ' parent form.
        Dim fm As Form = Me.FindForm
        Dim Kosu As Hashtable = LorvaNex.LogWriterUtility.LogAdd("画面名", fm.Text, Nothing)
        Kosu = LorvaNex.LogWriterUtility.LogAdd("画面ID", fm.Name, Kosu)
        LorvaNex.LogWriterUtility.LogInfo(Me.Text & "ボタン(" & Me.Name & ")が押下されました。", Kosu)
    End Sub

End Class
End Namespace

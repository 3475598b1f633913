' Button subclass that adds a designer-visible SyoriInfo text. It logs each press through the base
' ClickBefore event, recording the form's caption and name.
Imports System.ComponentModel
Imports LorvaNex
Imports DravaLia.Forms

Namespace Forms
    <Drawing.ToolboxBitmap(GetType(Button))>
    Public Class ButtonEx
        Inherits DravaLia.Forms.ButtonExBase

        Public Sub New()
            MyBase.New()
        End Sub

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
        Private Sub ButtonEx_ClickBefore(sender As Object, e As ButtonClickBeforeEventArgs) Handles Me.ClickBefore

            ' FindForm returns Nothing for a button not placed on a form, and Form.Text would then
            ' throw, so the button must sit on a form when clicked.
            Dim Form As Form = FindForm()

            Dim Logitem As Hashtable = Nothing
            Logitem = LogWriterUtility.LogAdd("画面名", Form.Text, Logitem)
            Logitem = LogWriterUtility.LogAdd("画面ID", Form.Name, Logitem)
            LogWriterUtility.LogInfo(Text + "ボタン(" + Name + ")が押下されました。", Logitem)
        End Sub

    End Class
End Namespace

' A button that writes an info log entry before each click is handled. The entry records the
' button's text and name plus the hosting form's title and name. SyoriInfo holds a description
' that is exposed to the designer.
Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' デフォルトのイニシャライズコーディング規約に従いたい場合は以下の通り初期化してください。<para/>
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ButtonEx
        Inherits DravaLia.Forms.ButtonExBase

#Region "コンストラクタ"
        ''' <summary>
        ''' コンストラクタ.イベントハンドラ登録を行います.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            '重要：イベント券ハンドラの登録は必ずコンストラクタで行ってください。
            '　　　Formの初期化処理にハンドラ登録をすると、ツールやdesignerから
            '　　　属性が設定できない場合、イベントが呼ばれない場合があります。
        End Sub
#End Region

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

        ''' <summary>
        ''' Runs on the base ClickBefore event, so the log entry is written before the click's own
        ''' handling.
        ''' </summary>
        Private Sub ButtonEx_ClickBefore(ByVal sender As System.Object, ByVal e As DravaLia.Forms.ButtonClickBeforeEventArgs) Handles MyBase.ClickBefore
            'クリックログ出力
            Dim frm As System.Windows.Forms.Form = CType(MyBase.FindForm(), System.Windows.Forms.Form)
            ' Starting from Nothing creates a new parameter table; the next call adds to that same
            ' table. The form is taken from FindForm, so the button must sit on a form when it is
            ' clicked.
            Dim logparam As Hashtable = LorvaNex.LogWriterUtility.LogAdd("画面名", frm.Text, Nothing)
            logparam = LorvaNex.LogWriterUtility.LogAdd("画面ID", frm.Name, logparam)
            LorvaNex.LogWriterUtility.LogInfo(MyBase.Text & "ボタン(" & MyBase.Name & ")が押下されました。", logparam)
        End Sub
    End Class
End Namespace

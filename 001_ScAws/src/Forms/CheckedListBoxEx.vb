Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' デフォルトのイニシャライズコーディング規約に従いたい場合は以下の通り初期化してください。<para/>
    ''' </summary>
    ''' <remarks></remarks>
    Public Class CheckedListBoxEx
        Inherits DravaLia.Forms.CheckedListBoxExBase
    End Class
End Namespace

Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' デフォルトのイニシャライズコーディング規約に従いたい場合は以下の通り初期化してください。<para/>
    ''' </summary>
    ''' <remarks></remarks>
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.DateTimePicker))> _
    Public Class DateTimePickerEx
        Inherits DravaLia.Forms.DateTimePickerExBase
    End Class
End Namespace

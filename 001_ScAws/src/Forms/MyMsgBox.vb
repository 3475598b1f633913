Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' メッセージボックスをコンホリしたクラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class MyMsgBox
        Inherits DravaLia.Forms.MessageBoxExBase
    End Class
End Namespace

Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' フォーム上にデフォルトでインスタンスを保持しておき、設定を保持を行う。<para/>
    ''' 途中でプロパティを書き換えてオブジェクトを初期化できる為、
    ''' Printメソッド呼び出し時でもすぐに書き換え状況が反映されるから。<para/>
    ''' </summary>
    ''' <remarks></remarks>
    Public Class PrintManagerEx
        Inherits DravaLia.Forms.PrintManager
    End Class
End Namespace

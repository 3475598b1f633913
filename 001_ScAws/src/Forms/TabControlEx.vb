Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' タブコントロール
    ''' </summary>
    Public Class TabControlEx
        Inherits TabControl

    End Class
End Namespace

Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' ボタンのClickイベント前に発生するイベントの引数（待機ウィンドウの設定を変更できます）
    ''' </summary>
    Public Class ButtonClickBeforeEventArgs
        Inherits EventArgs

        Private _waitWinSetting As WaitWindowSetting

        Public Sub New(setting As WaitWindowSetting)
            MyBase.New()
            _waitWinSetting = setting
        End Sub

        Public ReadOnly Property WaitWinSetting As WaitWindowSetting
            Get
                Return _waitWinSetting
            End Get
        End Property
    End Class
End Namespace

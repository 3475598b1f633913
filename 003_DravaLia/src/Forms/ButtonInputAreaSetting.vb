Namespace Forms
    ''' <summary>
    ''' ボタンと入力エリアの連動設定（デザイナのリスト項目）
    ''' </summary>
    Public Class ButtonInputAreaSetting
    End Class
End Namespace

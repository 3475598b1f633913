Namespace Forms
    ''' <summary>
    ''' 入力エリア（パネル）の設定
    ''' </summary>
    Public Class InputAreaPanelsSetting

        ''' <summary>入力エリアとなるコンテナ</summary>
        Public Property InputPanel As Control

        ''' <summary>変更検出（UserModified）の対象とする場合 True</summary>
        Public Property IsUserModifiedTarget As Boolean

    End Class
End Namespace

Imports DravaLia.Forms

Namespace Intfs
    ''' <summary>
    ''' 自動クリア処理の対象となるコントロール
    ''' </summary>
    Public Interface IControlClear
        Delegate Sub ControlClearingEventHandler(sender As Object, e As ControlClearingEventArgs)
        Delegate Sub ControlClearedEventHandler(sender As Object, e As ControlClearedEventArgs)

        ''' <summary>クリア前に発生します。Cancel=True でクリアを中止します。</summary>
        Event ControlClearing As ControlClearingEventHandler
        ''' <summary>クリア後に発生します。</summary>
        Event ControlCleared As ControlClearedEventHandler

        ''' <summary>自動クリアの対象とする場合 True</summary>
        Property IsControlClear As Boolean

        ''' <summary>コントロールをクリアします。</summary>
        Sub ControlClear()
    End Interface
End Namespace

Imports DravaLia.Forms
Imports DravaLia.EnumType

Namespace Intfs
    ''' <summary>
    ''' 検索機能（簡易検索・カレンダー・ファイル／フォルダ選択・ユーザー検索）を持つコントロール
    ''' </summary>
    Public Interface IControlSearch
        Delegate Sub ControlSearchingEventHandler(sender As Object, e As ControlSearchingEventArgs)
        Delegate Sub ControlSearchedEventHandler(sender As Object, e As ControlSearchedEventArgs)
        Delegate Sub UserControlSearchEventHandler(sender As Object, e As UserControlSearchEventArgs)
        Delegate Sub SemiAutoSearchEventHandler(sender As Object, e As SemiAutoSearchEventArgs)

        Event ControlSearching As ControlSearchingEventHandler
        Event ControlSearched As ControlSearchedEventHandler
        Event UserControlSearch As UserControlSearchEventHandler
        Event SemiAutoSearch As SemiAutoSearchEventHandler

        Property ControlSearchMode As ControlSearchModeList
        ReadOnly Property EasySearchParams As EasySearchWindowParams

        ''' <summary>ControlSearchMode に従って検索を実行します。</summary>
        Sub ControlSearchExcute()
        ''' <summary>検索アイコンを持つラベルのクリックを受け取るようにします。</summary>
        Sub SearchIconClickAddHandler(ctl As LabelExBase)
        ''' <summary>検索アイコンがクリックされた時に呼ばれます。</summary>
        Sub CallSearchIconClick(sender As Object, e As SearchIconClickEventArgs)
    End Interface
End Namespace

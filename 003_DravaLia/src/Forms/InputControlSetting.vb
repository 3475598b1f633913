Namespace Forms
    ''' <summary>
    ''' 入力コントロール共通の設定（デザイナでは Content としてシリアライズされます）
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))>
    Public Class InputControlSetting

        ''' <summary>メッセージに表示する項目名</summary>
        <System.ComponentModel.DefaultValue("")>
        Public Property ViewItemName As String = ""

        ''' <summary>Enter キーで次のコントロールへフォーカスを移動する場合 True</summary>
        <System.ComponentModel.DefaultValue(True)>
        Public Property IsMoveEnterKey As Boolean = True

    End Class
End Namespace

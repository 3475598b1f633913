Namespace Errors
    ''' <summary>
    ''' コントロール独自のエラーアイコン表示設定。Nothing の項目はエラープロバイダの既定値を使います。
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))>
    Public Class InputErrorProviderSetting

        ''' <summary>アイコンとコントロールの間隔</summary>
        Public Property IconPadding As Integer?

        ''' <summary>アイコンの表示位置</summary>
        Public Property IconAlignment As ErrorIconAlignment?

    End Class
End Namespace

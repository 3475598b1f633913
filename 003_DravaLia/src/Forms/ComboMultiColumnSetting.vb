Namespace Forms
    ''' <summary>
    ''' 複数列ドロップダウンの 1 列分の設定
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))>
    Public Class ComboMultiColumnSetting

        ''' <summary>表示するプロパティ名（空文字で列なし）</summary>
        <System.ComponentModel.DefaultValue("")>
        Public Property DisplayMember As String = ""

        ''' <summary>列の幅</summary>
        <System.ComponentModel.DefaultValue(0)>
        Public Property DisplayWidth As Integer

    End Class
End Namespace

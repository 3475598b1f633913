Namespace Forms
    ''' <summary>
    ''' コンボボックスの選択項目を他のコントロールへ書き込む設定
    ''' </summary>
    Public Class ComboChangeItemLinkSetting

        ''' <summary>書き込む内容</summary>
        Public Enum LinkActionList
            DisplayMemberToText
            ValueMemberToText
            MColumn1DisplayMemberToText
            MColumn2DisplayMemberToText
            MColumn3DisplayMemberToText
            MColumn4DisplayMemberToText
            DataSourceItemToText
        End Enum

        Public Property LinkAction As LinkActionList = LinkActionList.DisplayMemberToText

        ''' <summary>書き込み先のコントロール</summary>
        Public Property LinkControl As Control

        ''' <summary>DataSourceItemToText で読むデータソース項目のプロパティ名</summary>
        Public Property LinkPropertyName As String = ""

        ''' <summary>未選択時に書き込む文字列</summary>
        Public Property NullValue As String = ""

    End Class
End Namespace

Namespace EnumType

#Region "Enum クラス"

    ''' <summary>
    ''' エラー種別一覧（エラー種別）
    ''' </summary>
    Public Enum ErrorTypeList
        ''' <summary>エラー種別：0(項目エラー)</summary>
        Field = 0

        ''' <summary>エラー種別：10(行エラー)</summary>
        Row = 10

        ''' <summary>エラー種別：20(テーブルエラー)</summary>
        Table = 20
    End Enum

#End Region

End Namespace

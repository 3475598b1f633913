Namespace EnumType

    ''' <summary>
    ''' Values are implicit and consecutive from 0, so inserting a member shifts the integers of
    ''' every member after it.
    ''' </summary>
    Public Enum CanDeliveryResultList As Integer
        ''' <summary> 判定OK </summary>
        OK = 0
        ''' <summary> マスタ削除(データなし) </summary>
        MasterNotFound
        ''' <summary> 集配営業所営業日検索失敗 </summary>
        DayNotFound
        ''' <summary> 配達期限日超え </summary>
        DateOver
        ''' <summary> 時間指定有り </summary>
        TimeSelected
        ''' <summary> 配達期限時刻超え </summary>
        TimeOver
        ''' <summary> 最終コレクション日超え </summary>
        OdkDayOver
    End Enum

End Namespace

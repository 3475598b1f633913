Namespace Intfs
''' <summary>
''' Every member is a String, including DeliveryTimes and both dates, so this interface sets no
''' format, length or required field.
''' </summary>
Public Interface IYPackTimeEntity
    ''' <summary> HT基盤管理№ </summary> 
    Property HtBaseNo As String
    ''' <summary> 荷分区分 </summary> 
    Property SiwakeCodeTq As String
    ''' <summary> サービスレベル </summary> 
    Property ServiceLevel As String
    ''' <summary> 配達時間帯 </summary> 
    Property DeliveryTimes As String
    ''' <summary> 受付日付 </summary> 
    Property AcceptDate As String
    ''' <summary> 追加区分 </summary> 
    Property Kbn As String
    ''' <summary> 予備 </summary> 
    Property Filler As String
    ''' <summary> ロード処理日付 </summary> 
    Property CreateDate As String

End Interface
End Namespace

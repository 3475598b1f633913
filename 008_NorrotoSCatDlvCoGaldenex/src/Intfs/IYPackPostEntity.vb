Namespace Intfs
''' <summary>
''' SiwakeCodeTq and SiwakeCodeMl share one summary but are separate properties, and nothing here
''' copies one into the other.
''' </summary>
Public Interface IYPackPostEntity
    ''' <summary> レコード区分 </summary> 
    Property RecordKbn As String
    ''' <summary> 総合キー </summary> 
    Property KeyCode As String
    ''' <summary> 荷分区分 </summary> 
    Property SiwakeCodeTq As String
    ''' <summary> 荷分区分 </summary> 
    Property SiwakeCodeMl As String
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

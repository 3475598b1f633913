Namespace Intfs
''' <summary>
''' Every member is a String, dates included, so no format or length is enforced here.
''' </summary>
Public Interface IYPackPostExpEntity
    ''' <summary> 郵便番号 </summary> 
    Property ZipCode As String
    ''' <summary> 荷分区分 </summary> 
    Property SiwakeCodeExp As String
    ''' <summary> センター案内フラグ </summary> 
    Property YgxCenterFlag As String
    ''' <summary> ロード処理日付 </summary> 
    Property CreateDate As String

End Interface
End Namespace

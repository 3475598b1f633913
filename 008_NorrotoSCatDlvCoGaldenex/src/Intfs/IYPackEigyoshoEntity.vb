Namespace Intfs
''' <summary>
''' Every member is a String, dates included, so no format or length is enforced here.
''' </summary>
Public Interface IYPackEigyoshoEntity

    ''' <summary> 集配営業所コード </summary> 
    Property CenterCode As String
    ''' <summary> 受付日付 </summary> 
    Property AcceptDate As String
    ''' <summary> 集配営業所名 </summary> 
    Property CenterName As String
    ''' <summary> 荷分区分 </summary> 
    Property SiwakeCodeEt As String

End Interface
End Namespace

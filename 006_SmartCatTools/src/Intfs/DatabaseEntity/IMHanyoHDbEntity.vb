Namespace Intfs.DatabaseEntity
''' <summary>
''' This interface has four string members: HanyoCode, HanyoName, and the add and update timestamps,
''' which are kept as text.
''' </summary>
Public Interface IMHanyoHDbEntity
#Region "汎用コード"
    Property HanyoCode As String
#End Region

#Region "追加日時"
    Property AddDateTime As String
#End Region

#Region "更新日時"
    Property UpdDateTime As String
#End Region

#Region "汎用名"
    Property HanyoName As String
#End Region
End Interface
End Namespace

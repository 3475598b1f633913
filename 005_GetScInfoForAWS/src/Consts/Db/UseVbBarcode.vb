Namespace Consts.Db
''' <summary>
''' Barcode usage flag: "0" means none, "1" means used.
''' </summary>
Public Class UseVbBarcode
    ''' <summary> 無し</summary>
    Public Const NON As String = "0"
    ''' <summary> 有り</summary>
    Public Const USED As String = "1"
End Class
End Namespace

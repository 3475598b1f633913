Namespace Consts.Db
''' <summary>
''' 個数入力モード
''' </summary>
Public Class UnitSuryoMode
    ''' <summary>
    ''' 数量入力タイプ
    ''' </summary>
    Public Const ITEM_QTY As String = "0"
    ''' <summary>
    ''' 個数入力タイプ
    ''' </summary>
    Public Const ITEM_NUM As String = "1"
End Class
End Namespace

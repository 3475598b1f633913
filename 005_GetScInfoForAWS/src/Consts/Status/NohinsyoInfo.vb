Namespace Consts.Status
''' <summary>
''' The amount mask is eleven asterisks, and twelve values appear per slip.
''' </summary>
Public Class NohinsyoInfo


    ''' <summary> 0で埋める金額文字列 </summary>
    Public Const STR_PAD_MUKOU_KINGAKU As String = "***********"

    ''' <summary>
    '''    納品書に表示される値の件数
    ''' </summary>
    Public Const NOHINSYO_DISP_NUM As Integer = 12
End Class
End Namespace

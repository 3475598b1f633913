' Defines three flag codes: "1" and "0" as an on/off pair, plus "9" under the name FlgKenpAll.
Namespace Consts.Status
Public Class KenpSchFlg

    ''' <summary>
    ''' 1
    ''' </summary>
    Public Const FlgKenpOn As String = "1"
    ''' <summary>
    ''' 0
    ''' </summary>
    Public Const FlgKenpOff As String = "0"

    ''' <summary>
    ''' 9
    ''' </summary>
    Public Const FlgKenpAll As String = "9"

End Class
End Namespace

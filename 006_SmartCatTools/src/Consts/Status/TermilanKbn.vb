' String codes "0" to "2" for the terminal setup: Base, server-plus-client, or client only.
Namespace Consts.Status
Public Class TermilanKbn

    ''' <summary>スマートカットBase</summary>
    Public Const [Base] As String = "0"

    ''' <summary>SC+SCの構成</summary>
    Public Const Server As String = "1"

    ''' <summary>SCのみ</summary>
    Public Const Client As String = "2"

End Class
End Namespace

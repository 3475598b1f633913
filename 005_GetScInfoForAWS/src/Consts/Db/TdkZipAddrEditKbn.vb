' Defines two edit-kind codes, "0" and "2", as named constants.
Namespace Consts.Db
Public Class TdkZipAddrEditKbn

    Public Const NO_EDIT As String = "0"
    Public Const REPLACE_ZIP As String = "2"

End Class
End Namespace

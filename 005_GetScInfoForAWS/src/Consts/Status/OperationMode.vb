' Defines six lowercase keyword strings, shell, dir, copy, datacopy, sql and ver, each naming an
' operation kind.
Namespace Consts.Status
Public Class OperationMode
    Public Const STR_KBN_SHELL As String = "shell"
    Public Const STR_KBN_DIR As String = "dir"
    Public Const STR_KBN_COPY As String = "copy"
    Public Const STR_KBN_DATACOPY As String = "datacopy"
    Public Const STR_KBN_SQL As String = "sql"
    Public Const STR_KBN_VER As String = "ver"
End Class
End Namespace

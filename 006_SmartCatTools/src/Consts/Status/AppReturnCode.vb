' Integer codes for how the program ends (-1 error, 0 success, 100 after a version-up run) and for
' whether a version-up target exists.
Namespace Consts.Status
Public Class AppReturnCode

#Region "メイン処理"
    Public Const ErrorEnd As Integer = -1
    Public Const SuccessfulEnd As Integer = 0
    Public Const VersionUpExecuteEnd As Integer = 100
#End Region

#Region "リターンコード"
    Public Const HasVersionUpTarget As Integer = 1
    Public Const NoVersionUpTarget As Integer = 0
#End Region

End Class
End Namespace

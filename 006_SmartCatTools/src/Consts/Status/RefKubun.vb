' Two-digit string codes "01" to "04" naming the kind of step to run: SQL, file copy, batch file
' or PowerShell.
Namespace Consts.Status
Public Class RefKubun

    ''' <summary>SQL実行</summary>
    Public Const SqlQueries As String = "01"

    ''' <summary>ファイルコピー</summary>
    Public Const FileCopy As String = "02"

    ''' <summary>バッチ実行</summary>
    Public Const ExecBat As String = "03"

    ''' <summary>Power Shell実行</summary>
    Public Const ExecPowerShell As String = "04"

End Class
End Namespace

Imports System.IO
Imports System.Text

Namespace Utility
Public Class PostgresUtility

    Private _sharedInfo As SmartCatTools.MyApplication.SharedInformation
    Public Sub New(ByVal sInfo As SmartCatTools.MyApplication.SharedInformation)
        _sharedInfo = sInfo
    End Sub

    ''' <summary>
    ''' It writes a single pgpass line to the per-user location that libpq reads when PGPASSFILE is
    ''' unset, moving any existing file aside first. It returns the backup path, or an empty string
    ''' when there was no file, and callers hand that value to DeletePgpass afterwards.
    ''' </summary>
    Public Shared Function OutputPgpass(ByVal sharedInfo As SmartCatTools.MyApplication.SharedInformation) As String
        Dim backupPath As String = ""

        'Pgpass.conf出力....本アプリケーションは、暗号化されたアカウントを永続的に保持する事が出来ない為。

        'PGPASSFILE未指定の場合、%APPDATA%\postgresql\pgpass.confから読み込み
        Dim appdataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\postgresql"
        If (Not Directory.Exists(appdataPath)) Then Directory.CreateDirectory(appdataPath)

        Dim pgpassPath As String = appdataPath & "\pgpass.conf"
        If (File.Exists(pgpassPath)) Then
            ' A millisecond timestamp suffix keeps repeated backups from colliding on the same
            ' name.
            backupPath = pgpassPath & "." & Now.ToString("yyyyMMddHHmmssfff")
            File.Move(pgpassPath, backupPath)
        End If

        Using sw As StreamWriter = New StreamWriter(pgpassPath, False, System.Text.Encoding.GetEncoding("shift_jis"))
            ' The fields follow pgpass order: host, port, database, user, password, separated by
            ' colons.
            sw.WriteLine(String.Join(":", sharedInfo.DbAddress, sharedInfo.DbPort, sharedInfo.DbName, sharedInfo.DbUserName, sharedInfo.DbPassWord))
        End Using

        Return backupPath
    End Function

    Public Shared Sub DeletePgpass(ByVal backupPath As String)
        Dim pgpassPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\postgresql\pgpass.conf"
        'Pgpass.conf削除
        If (File.Exists(pgpassPath)) Then
            ' This runs before restoring, so the File.Move below never meets an existing target.
            File.Delete(pgpassPath)
        End If

        'pgpass.conf戻し
        If (Len(backupPath) > 0) Then
            If (File.Exists(backupPath)) Then
                File.Move(backupPath, pgpassPath)
            End If
        End If

    End Sub

End Class
End Namespace

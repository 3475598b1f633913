Imports System.IO
Imports System.Text
Imports LorvaNex

Namespace Utility
    '============================================================================
    ' Postgres関連のユーティリティクラス
    '============================================================================
    Public Class PostgresUtility

        ''' <summary>
        ''' This writes a one-line pgpass.conf into the user's Application Data postgresql folder,
        ''' where libpq looks on Windows. It returns the backup path of any file it displaced, or an
        ''' empty string when there was none.
        ''' </summary>
        Public Shared Function OutputPgpass(ByVal sharedInfo As MyApplication.SharedInformation) As String

            Dim zreslt As String = ""

            'pgpass.confの作成
            Dim PgpassFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\postgresql"
            If Not Directory.Exists(PgpassFolder) Then
                Directory.CreateDirectory(PgpassFolder)
            End If

            'pgpass.confが既にある場合はリネーム
            Dim PgpassFullPath As String = PgpassFolder & "\pgpass.conf"
            If File.Exists(PgpassFullPath) Then
                ' An existing file is renamed with a millisecond timestamp suffix so that
                ' DeletePgpass can move it back.
                zreslt = PgpassFullPath & "." + Now.ToString("yyyyMMddHHmmssfff")

                File.Move(PgpassFullPath, zreslt)
            End If

            'pgpassの書込み
            Using pgPssFileWrite As New StreamWriter(PgpassFullPath, False, Encoding.GetEncoding("shift_jis"))
                ' The fields are joined as host:port:database:user:password, the pgpass line
                ' format. Opening with append set to False overwrites the file, using Shift_JIS.
                pgPssFileWrite.WriteLine(String.Join(":", New String() { _
                                 sharedInfo.DbAddress,
                                 sharedInfo.DbPort,
                                 sharedInfo.DbName,
                                 sharedInfo.DbUserName,
                                 sharedInfo.DbPassWord}))
            End Using

            Return zreslt
        End Function

        ''' <summary>
        ''' Call this after each OutputPgpass, passing its return value. It deletes the temporary
        ''' file and then restores the backup if one exists; an empty path only deletes.
        ''' </summary>
        Public Shared Sub DeletePgpass(ByVal backupPath As String)

            'pgpass.confの削除
            Dim pgPassFullPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\postgresql\pgpass.conf"
            If System.IO.File.Exists(pgPassFullPath) Then

                System.IO.File.Delete(pgPassFullPath)
            End If

            If Len(backupPath) > 0 AndAlso System.IO.File.Exists(backupPath) Then
                System.IO.File.Move(backupPath, pgPassFullPath)
            End If

        End Sub

    End Class

End Namespace

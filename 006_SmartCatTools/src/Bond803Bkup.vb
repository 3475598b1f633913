Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports SmartCatTools.Consts.AppSetting
Imports SmartCatTools.Utility
Imports DravaLia.Forms

''' <summary>
''' データベースのバックアップ待機画面：表示されると pg_dump でデータベースを ExportPath の
''' FileNameDump（カスタム形式）に出力し、その出力を FileNameLog に書いて閉じます。
''' 接続のパスワードは PostgresUtility が書くパスワードファイルで渡します。
''' </summary>
Public Class Bond803Bkup

    ''' <summary>出力先フォルダ</summary>
    Public Property ExportPath As String
    ''' <summary>ダンプファイル名</summary>
    Public Property FileNameDump As String
    ''' <summary>ログファイル名</summary>
    Public Property FileNameLog As String
    ''' <summary>自動バックアップ(True)：失敗は呼び出し元へ例外で返す  画面(False)：失敗をメッセージで表示</summary>
    Public Property IsAuto As Boolean = False

    Private _error As Exception = Nothing

    <DllImport("libc", SetLastError:=True)>
    Private Shared Function chmod(ByVal path As String, ByVal mode As UInteger) As Integer
    End Function

    ''' <summary>
    ''' 待機画面をモーダル表示してバックアップを行い、終了すると画面を閉じます。
    ''' </summary>
    ''' <param name="owner">親画面</param>
    Public Sub ShowDialogHide(ByVal owner As IWin32Window)
        Me.ShowDialog(owner)
        If _error Is Nothing Then
            LogMessageUtility.InfoLineMessage("バックアップが終了しました。" & Path.Combine(ExportPath, FileNameDump), Not IsAuto)
        ElseIf IsAuto Then
            Throw New IOException("バックアップに失敗しました。", _error)
        Else
            LogMessageUtility.ErrorMessage("バックアップに失敗しました。" & ControlChars.NewLine & _error.Message, True)
        End If
    End Sub

    Private Sub Bond803Bkup_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Refresh()
        Try
            DbBackUp()
        Catch ex As Exception
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
            _error = ex
        End Try
        Me.Close()
    End Sub

    ''' <summary>
    ''' pg_dump でデータベースをダンプします。
    ''' </summary>
    Private Sub DbBackUp()
        Dim pgpassSv As String = PostgresUtility.OutputPgpass(SharedInfo)
        Try
            'PostgresUtility が書いたパスワードファイル（Windows 以外では所有者のみ読めないと使われない）
            Dim pgpassPath As String = (Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\postgresql\pgpass.conf").Replace("\"c, Path.DirectorySeparatorChar)
            If Path.DirectorySeparatorChar = "/"c Then
                chmod(pgpassPath, &H180UI)
            End If

            '"\" で組み立てたパスを区切り文字に揃えて渡します（Windows 以外で pg_dump が読めるように）
            Dim dumpPath As String = Path.Combine(ExportPath, FileNameDump).Replace("\"c, Path.DirectorySeparatorChar)
            Dim startInfo As New ProcessStartInfo With {
                .FileName = If(File.Exists(Postgres.PATH_PG_DUMP), Postgres.PATH_PG_DUMP, Postgres.EXEC_PG_DUMP),
                .Arguments = String.Format("-w -v -Fc -h {0} -p {1} -U {2} -f ""{3}"" {4}",
                                           SharedInfo.DbAddress, SharedInfo.DbPort, SharedInfo.DbUserName,
                                           dumpPath, SharedInfo.DbName),
                .UseShellExecute = False,
                .CreateNoWindow = True,
                .RedirectStandardError = True
            }
            startInfo.EnvironmentVariables("PGPASSFILE") = pgpassPath
            LogMessageUtility.InfoLineMessage("バックアップ 開始：" & startInfo.FileName & " " & startInfo.Arguments, False)

            Using p As Process = Process.Start(startInfo)
                Dim log As String = p.StandardError.ReadToEnd()
                p.WaitForExit()
                File.WriteAllText(Path.Combine(ExportPath, FileNameLog), log, Encoding.GetEncoding("shift_jis"))
                If p.ExitCode <> 0 Then
                    Throw New IOException(String.Format("pg_dump が異常終了しました。(終了コード：{0}){1}{2}", p.ExitCode, ControlChars.NewLine, log))
                End If
            End Using
        Finally
            PostgresUtility.DeletePgpass(pgpassSv)
        End Try
    End Sub

End Class

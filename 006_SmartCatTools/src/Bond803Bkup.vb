Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports SmartCatTools.Consts.AppSetting
Imports SmartCatTools.Utility

''' <summary>
''' データベースのバックアップ（復元）待機画面：表示されると pg_dump でデータベースを ExportPath の
''' FileNameDump（カスタム形式）に出力し（IsRestore のときは pg_restore でそのファイルから復元し）、
''' ツールの出力を FileNameLog に書いて閉じます。接続のパスワードは PostgresUtility が書くパスワードファイルで渡します。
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
    ''' <summary>復元(True)：FileNameDump からデータベースを復元する</summary>
    Public Property IsRestore As Boolean = False

    Private _error As Exception = Nothing

    <DllImport("libc", SetLastError:=True)>
    Private Shared Function chmod(ByVal path As String, ByVal mode As UInteger) As Integer
    End Function

    ''' <summary>
    ''' 待機画面をモーダル表示して処理を行い、終了すると画面を閉じます。
    ''' </summary>
    ''' <param name="owner">親画面</param>
    Public Sub ShowDialogHide(ByVal owner As IWin32Window)
        Dim procName As String = If(IsRestore, "復元", "バックアップ")
        Me.Text = procName
        Me.lblMessage.Text = "データベースの" & procName & "を行っています。" & ControlChars.NewLine & "しばらくお待ちください。"
        Me.ShowDialog(owner)
        If _error Is Nothing Then
            LogMessageUtility.InfoLineMessage(procName & "が終了しました。" & Path.Combine(ExportPath, FileNameDump), Not IsAuto)
        ElseIf IsAuto Then
            Throw New IOException(procName & "に失敗しました。", _error)
        Else
            LogMessageUtility.ErrorMessage(procName & "に失敗しました。" & ControlChars.NewLine & _error.Message, True)
        End If
    End Sub

    Private Sub Bond803Bkup_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Refresh()
        Try
            DbExecute()
        Catch ex As Exception
            LogMessageUtility.ErrorMessage(LogMessageUtility.GetBaseExceptionInfo(ex, ""), False)
            _error = ex
        End Try
        Me.Close()
    End Sub

    ''' <summary>
    ''' pg_dump でデータベースをダンプします（IsRestore のときは pg_restore で復元します）。
    ''' </summary>
    Private Sub DbExecute()
        Dim pgpassSv As String = PostgresUtility.OutputPgpass(SharedInfo)
        Try
            'PostgresUtility が書いたパスワードファイル（Windows 以外では所有者のみ読めないと使われない）
            Dim pgpassPath As String = ToolPath(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\postgresql\pgpass.conf")
            If Path.DirectorySeparatorChar = "/"c Then
                chmod(pgpassPath, &H180UI)
            End If
            Dim dumpPath As String = Path.Combine(ToolPath(ExportPath), FileNameDump)

            Dim startInfo As New ProcessStartInfo With {
                .UseShellExecute = False,
                .CreateNoWindow = True,
                .RedirectStandardError = True
            }
            Dim connArgs As String = String.Format("-w -v -h {0} -p {1} -U {2}", SharedInfo.DbAddress, SharedInfo.DbPort, SharedInfo.DbUserName)
            If IsRestore Then
                startInfo.FileName = If(File.Exists(Postgres.PATH_PG_RESTORE), Postgres.PATH_PG_RESTORE, Postgres.EXEC_PG_RESTORE)
                startInfo.Arguments = String.Format("{0} -c --if-exists -d {1} ""{2}""", connArgs, SharedInfo.DbName, dumpPath)
            Else
                startInfo.FileName = If(File.Exists(Postgres.PATH_PG_DUMP), Postgres.PATH_PG_DUMP, Postgres.EXEC_PG_DUMP)
                startInfo.Arguments = String.Format("{0} -Fc -f ""{1}"" {2}", connArgs, dumpPath, SharedInfo.DbName)
            End If
            startInfo.EnvironmentVariables("PGPASSFILE") = pgpassPath
            LogMessageUtility.InfoLineMessage(Me.Text & " 開始：" & startInfo.FileName & " " & startInfo.Arguments, False)

            Using p As Process = Process.Start(startInfo)
                Dim log As String = p.StandardError.ReadToEnd()
                p.WaitForExit()
                File.WriteAllText(Path.Combine(ExportPath, FileNameLog), log, Encoding.GetEncoding("shift_jis"))
                If p.ExitCode <> 0 Then
                    Throw New IOException(String.Format("{0} が異常終了しました。(終了コード：{1}){2}{3}", Path.GetFileName(startInfo.FileName), p.ExitCode, ControlChars.NewLine, log))
                End If
            End Using
        Finally
            PostgresUtility.DeletePgpass(pgpassSv)
        End Try
    End Sub

    ''' <summary>
    ''' 外部プログラムに渡すパス：MONO_IOMAP では "\" が区切りとして扱われ、ファイルは "/" の形のパスにあるため、その形があればそれを返します。
    ''' </summary>
    Private Shared Function ToolPath(ByVal p As String) As String
        Dim unixPath As String = p.Replace("\"c, "/"c)
        If Path.DirectorySeparatorChar = "/"c AndAlso (File.Exists(unixPath) OrElse Directory.Exists(unixPath)) Then
            Return unixPath
        End If
        Return p
    End Function

End Class

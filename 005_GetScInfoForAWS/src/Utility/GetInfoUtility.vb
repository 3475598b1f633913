Option Compare Text

Imports System.IO
Imports System.Diagnostics
Imports System.Text
Imports DravaLia

Imports Microsoft.VisualBasic
Imports Norroto

Namespace Utility
    '============================================================================
    ' 機能      : 情報取得ユーティリティー
    ' 機能説明  : 
    ' 備考      : 
    '============================================================================
    Public Class GetInfoUtility

#Region "*** ﾒﾝﾊﾞ変数 ***"

        ''' <summary>
        ''' This supplies the connection settings, the data root used for %Dpath% and the database
        ''' object used by the export methods. Only the constructor sets it.
        ''' </summary>
        Private _sharedInfo As MyApplication.SharedInformation
        ''' <summary>
        ''' This is the folder that every output file goes into. It stays Nothing until
        ''' CreateWorkFolder or the WorkFolder setter assigns it, and most collectors check it
        ''' before doing anything.
        ''' </summary>
        Private _workFolder As String

        Private ReadOnly Property SharedInfo() As MyApplication.SharedInformation
            Get
                Return _sharedInfo
            End Get
        End Property

#End Region

#Region "*** コンストラクタメソッド ***"

        Public Sub New(ByVal sInfo As MyApplication.SharedInformation)
            Me._sharedInfo = sInfo
        End Sub
#End Region

#Region "*** プロパティ定義 ***"

        'ワークフォルダーの指定
        Public Property WorkFolder As String
            Get
                Return _workFolder
            End Get
            Set(ByVal value As String)
                _workFolder = value
            End Set
        End Property
#End Region


        ''' <summary>
        ''' ワークフォルダーの作成
        ''' </summary>
        ''' <param name="workFolderBase">ワークフォルダー作成ｐａｔｈ</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function CreateWorkFolder(ByVal workFolderBase As String) As Boolean
            Dim result As Boolean = False
            Dim WkfGet As String
            ' The folder name carries a timestamp accurate to the second, so two calls within the
            ' same second resolve to the same folder. CreateDirectory does not fail when that
            ' folder already exists.
            WkfGet = Path.Combine(workFolderBase, "GetInfo_" + DateTime.Now.ToString("yyyyMMddHHmmss"))
            System.IO.Directory.CreateDirectory(WkfGet)

            WorkFolder = WkfGet
            ' The method returns True whenever no exception is thrown. A failure to create the
            ' folder surfaces as an exception, not as False.
            result = True

            Return result
        End Function

        ''' <summary>
        ''' ワークフォルダーの削除
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function DeleteWorkFolder() As Boolean
            Dim result As Boolean = False

            Try
                ' The delete is recursive. Any failure, including an unset WorkFolder, is reported
                ' as False rather than thrown, and WorkFolder keeps its old value afterwards.
                System.IO.Directory.Delete(WorkFolder, True)
                result = True
            Catch ex As Exception
                result = False
            End Try

            Return result
        End Function

        ''' <summary>
        ''' WriteLine関数
        ''' </summary>
        ''' <param name="filename">出力ファイル名称</param>
        ''' <param name="text">出力するText</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function WriteText(ByVal filename As String, ByVal text As String) As Boolean
            Dim result As Boolean
            Dim MyFile As StreamWriter
            ' Each call opens the file in append mode with Shift_JIS encoding. Successive calls
            ' therefore accumulate in call order, and the file is created on its first write.
            Dim enc As Encoding = Encoding.GetEncoding("shift_jis")

            ' Under VB string comparison Nothing equals the empty string, so an unset WorkFolder
            ' silently skips the write.
            If WorkFolder <> "" Then
                ' The writer is opened and closed on every call, which releases the file so that
                ' the next header, footer or command output can append to it.
                MyFile = New StreamWriter(WorkFolder & "\" & filename, True, enc)
                MyFile.Write(text)
                MyFile.Close()
            End If

            Return result
        End Function

        ''' <summary>
        ''' ディレクトリー一覧ファイルの作成の作成
        ''' </summary>
        ''' <param name="wkDirFolder">ディレクトリー名称</param>
        ''' <param name="wkArguments">オプション</param>
        ''' <param name="outFilename">出力ファイル名</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function getInfoDir(ByVal wkDirFolder As String, ByVal wkArguments As String, ByVal outFilename As String) As Boolean
            Dim result As Boolean = False

            If WorkFolder IsNot Nothing Then
                ' Placeholders are expanded before the header is written, so the log shows the
                ' real path. The folder is quoted for cmd /c dir, while wkArguments is appended
                ' raw so callers can pass dir switches.
                wkDirFolder = Me.replacePath(wkDirFolder)

                ' Each command's output is framed as a blank line, a header, the output and a
                ' footer, so several commands can share one output file.
                Call WriteText(outFilename, vbNewLine)
                Call WriteText(outFilename, "■■■ ファイル一覧 ■■■　【" & wkDirFolder & ":" & wkArguments & "】" & vbNewLine)

                '一覧作成の呼出し
                Call execShell("cmd", "/c dir """ & wkDirFolder & """ " & wkArguments, outFilename)

                Call WriteText(outFilename, "■■■ 　終　了　　 ■■■" & vbNewLine)

                ' True means the listing was launched. The dir result itself is not checked.
                result = True
            End If

            Return result
        End Function
        ''' <summary>
        ''' ファイルコピーファイルの作成の作成
        ''' </summary>
        ''' <param name="wkFilename">ディレクトリー名称</param>
        ''' <param name="outFolderName">出力フォルダ名</param>
        ''' <param name="outFileName">出力ファイル名</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function getInfoCopy(ByVal wkFilename As String, ByVal outFolderName As String, ByVal outFileName As String) As Boolean
            Dim result As Boolean = False
            Dim ocWorkDir As String

            If WorkFolder IsNot Nothing Then
                ' The copy target is a named subfolder of the work folder and is created first;
                ' CreateDirectory does nothing when it already exists.
                ocWorkDir = Path.Combine(WorkFolder, outFolderName)
                System.IO.Directory.CreateDirectory(ocWorkDir)

                ' Only the source path goes through placeholder expansion. outFolderName is used
                ' exactly as given.
                wkFilename = Me.replacePath(wkFilename)

                ' xcopy runs with /Y, so files already in the target are overwritten without a
                ' prompt. Its console output is appended to the same log file between the header
                ' and the footer.
                Call WriteText(outFileName, vbNewLine)
                Call WriteText(outFileName, "■■■ ファイルコピー ■■■　【" & wkFilename & " → " & outFolderName & "】" & vbNewLine)

                'コピーの呼出し
                Call execShell("xcopy", """" & wkFilename & """ """ & ocWorkDir & """  /Y", outFileName)

                Call WriteText(outFileName, "■■■ 　終　了　　 ■■■" & vbNewLine)

                result = True
            End If

            Return result
        End Function

        ''' <summary>
        ''' ファイルパスの置き換え
        ''' </summary>
        ''' <param name="wkPath"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function replacePath(ByVal wkPath As String) As String

            ' BaseDirectory normally ends with a separator. It is trimmed so that '%Apath%\log'
            ' gives a single backslash: for example, 'C:\Tool\' becomes 'C:\Tool', and the result
            ' is 'C:\Tool\log'.
            Dim basePath = System.AppDomain.CurrentDomain.BaseDirectory

            If Mid(basePath, Len(basePath), 1) = "\" Then
                basePath = Mid(basePath, 1, Len(basePath) - 1)
            End If

            ' String.Replace is ordinal and case-sensitive regardless of Option Compare Text, so
            ' only the exact tokens %Apath% and %Dpath% are replaced.
            wkPath = wkPath.Replace("%Apath%", basePath)  '実行パスに置き換える
            wkPath = wkPath.Replace("%Dpath%", SharedInfo.GetAppDataRoot)  'データパスに置き換える

            Return wkPath
        End Function

        ''' <summary>
        ''' 動的プログラムの実行
        ''' </summary>
        ''' <param name="wkFileName">プログラム名</param>
        ''' <param name="wkArguments">プログラム引数</param>
        ''' <param name="outFilename">出力(追記)ファイル名</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function execShell(ByVal wkFileName As String, ByVal wkArguments As String, ByVal outFilename As String) As Boolean
            ' The program is started directly, without a shell, so that its standard output can be
            ' redirected. Output is read and appended only when an output file name is given.
            Dim openStartInfo As New ProcessStartInfo()
            Dim result As Boolean = False

            openStartInfo.RedirectStandardInput = False
            openStartInfo.RedirectStandardError = True
            openStartInfo.RedirectStandardOutput = True            '標準出力をリダレクトする
            openStartInfo.UseShellExecute = False                  'シェル機能を使用しない(戻り値を取得する為必須)
            openStartInfo.RedirectStandardInput = True
            openStartInfo.CreateNoWindow = True                    'コマンドウィンドウ非表示

            openStartInfo.FileName = wkFileName
            openStartInfo.Arguments = wkArguments

            '任意のプログラムを起動
            Using myProcess As Process = System.Diagnostics.Process.Start(openStartInfo)
                Dim OutStr As String

                If outFilename <> "" Then
                    OutStr = ""
                    ' Any output file name containing sql_ gets a result heading before the
                    ' captured text.
                    If outFilename.IndexOf("sql_") >= 0 Then
                        OutStr = "<抽出結果>" + vbNewLine
                    End If
                    ' Standard output is read to the end before WaitForExit so the child cannot
                    ' block on a full pipe. ReadToEnd returns only once the process closes its
                    ' output.
                    OutStr = OutStr + myProcess.StandardOutput.ReadToEnd

                    Call WriteText(outFilename, OutStr)
                End If

                myProcess.WaitForExit()  'プロセスが終了するまで待機

            End Using

            ' The method returns True whenever the process started. Its exit code is not examined,
            ' and stderr is not written to the output file.
            result = True

            Return result
        End Function

        ''' <summary>
        ''' シェルコマンド実行
        ''' </summary>
        ''' <param name="wkFileName"></param>
        ''' <param name="wkArguments"></param>
        ''' <param name="outFilename"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function getInfoShell(ByVal wkFileName As String, ByVal wkArguments As String, ByVal outFilename As String) As Boolean

            ' The program runs with its arguments exactly as passed; no placeholders are expanded
            ' here. There is also no WorkFolder check: the program still runs, and only the file
            ' writes are skipped when no folder is set.
            Call WriteText(outFilename, vbNewLine)
            Call WriteText(outFilename, "■■■ 実行処理 ■■■　【" & wkFileName & " " & wkArguments & "】" & vbNewLine)

            'コマンドの呼出し
            Call execShell(wkFileName, wkArguments, outFilename)

            Call WriteText(outFilename, "■■■ 　終　了　　 ■■■" & vbNewLine)

        End Function

        ''' <summary>
        ''' ディレクトリの圧縮
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function wkFolderArc() As String
            ' The result is the archive path, or an empty string when no work folder is set.
            Dim strZipFullPath As String = ""

            If WorkFolder IsNot Nothing Then


                ' The archive goes beside the work folder, named after it with .lzh appended, so
                ' ...\GetInfo_X becomes ...\GetInfo_X.lzh. WorkFolder must not end in a separator,
                ' or GetFileName yields an empty name.
                strZipFullPath = Path.Combine(Path.GetDirectoryName(WorkFolder), Path.GetFileName(WorkFolder) & ".lzh")
                ' The folder's quote closes before its separator: a backslash before a quote would escape it.
                execShell("lha32", "a """ & strZipFullPath & """ -x -r """ & WorkFolder & """" & Path.DirectorySeparatorChar, "")
            End If

            ' The path is returned without checking that the archive was created, and the
            ' archiver's output is not captured because no output file name is passed.
            Return strZipFullPath

        End Function

        ''' <summary>
        ''' SQL情報収取
        ''' </summary>
        ''' <param name="Sql">SQL文言</param>
        ''' <param name="outFilename">出力ファイル名</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function getInfoSQL(ByVal Sql As String, ByVal outFilename As String) As Boolean
            Dim zreslt As Boolean = False
            Dim wkPathAOS As String

            If WorkFolder IsNot Nothing Then
                ' The password reaches psql only through a temporary pgpass file. The backup path
                ' returned by OutputPgpass lets DeletePgpass restore whatever file was there
                ' before.
                Dim pgPassFullPath As String

                'pgpass
                pgPassFullPath = PostgresUtility.OutputPgpass(SharedInfo)

                'Postgres
                If File.Exists("C:\sc-postgres14\bin\psql.exe") Then
                    wkPathAOS = "C:\sc-postgres14\bin\psql.exe"
                ElseIf File.Exists("C:\sc-postgres10\bin\psql.exe") Then
                    wkPathAOS = "C:\sc-postgres10\bin\psql.exe"
                ElseIf File.Exists("C:\sc-postgres\bin\psql.exe") Then
                    wkPathAOS = "C:\sc-postgres\bin\psql.exe"
                Else
                    ' When none of the probed install folders holds psql.exe, Process.Start
                    ' resolves the plain name through PATH.
                    wkPathAOS = "psql"
                End If

                Dim strArgsPsql As New StringBuilder
                With strArgsPsql
                    ' -w forbids a password prompt, so authentication depends on the pgpass entry
                    ' written above.
                    .Append("-w ")
                    ' The SQL is wrapped in double quotes so that it forms a single -c argument.
                    .Append("-c ").Append("""").Append(Sql).Append(""" ")

                    'DB接続
                    .Append("-h " & SharedInfo.DbAddress).Append(" ")
                    ' Host, port, user and database repeat the pgpass fields so that libpq can
                    ' match the entry.
                    .Append("-p " & SharedInfo.DbPort).Append(" ")
                    .Append("-U " & SharedInfo.DbUserName).Append(" ")
                    .Append("-d " & SharedInfo.DbName)
                    .Append(" ")

                    ' -L logs the session into the same work-folder file that execShell appends
                    ' standard output to.
                    .Append("-L """ & Path.Combine(WorkFolder, outFilename) & """")
                End With
                strArgsPsql.ToString()

                ' The Finally block removes the temporary pgpass and restores any earlier file,
                ' even when launching psql throws.
                Try
                    Call execShell(wkPathAOS, strArgsPsql.ToString, outFilename)
                Finally
                    'pgpass.confの再構築
                    PostgresUtility.DeletePgpass(pgPassFullPath)
                End Try

                ' True reflects that psql was launched, not that the query succeeded.
                zreslt = True

            End If

            Return zreslt
        End Function

        ''' <summary>
        ''' ★未使用★バックアップデータ
        ''' </summary>
        ''' <param name="tname">テーブル名称</param>
        ''' <param name="outCSV">出力CSV名</param>
        ''' <param name="outFilename">出力ファイル名</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function getInfoDatacopy(ByVal tname As String, ByVal outCSV As String, ByVal outFilename As String) As Boolean
            Dim zreslt As Boolean = False


            If WorkFolder IsNot Nothing Then
                Dim CsvPathHalf As String              'インストール環境からの相対的なパス

                'DBデータをCSVへ
                CsvPathHalf = Path.Combine(SharedInfo.SetWkEntityScInfoConfigFile.DPath, "CsvWork", outCSV)
                ' The CSV is first written under the data path's CsvWork folder, which is created
                ' if absent, and is then moved into the work folder.
                If Not Directory.Exists(SharedInfo.SetWkEntityScInfoConfigFile.DPath & "\CsvWork\") Then
                    Directory.CreateDirectory(SharedInfo.SetWkEntityScInfoConfigFile.DPath & "\CsvWork\")
                End If

                ' This builds a psql \copy meta-command, so the client writes the table to
                ' CsvPathHalf as comma-delimited SJIS text, running through getInfoSQL and its
                ' pgpass handling.
                Dim strArgs As String = "\copy "
                strArgs += tname + " to "
                strArgs += "'" & CsvPathHalf & "' USING DELIMITERS ',' with encoding 'SJIS'"
                Call getInfoSQL(strArgs, outFilename)

                ' File.Move throws if a file named outCSV already exists in the work folder.
                System.IO.File.Move(CsvPathHalf, WorkFolder + "\" + outCSV)

                zreslt = True
            End If

            Return zreslt
        End Function
        ''' <summary>
        ''' ★未使用★バックアップデータ（サブ）
        ''' </summary>
        ''' <param name="tname">テーブル名称</param>
        ''' <param name="outCSV">出力CSV名</param>
        ''' <param name="outFilename">出力ファイル名</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function getInfoDatacopySub(ByVal tname As String, ByVal outCSV As String, ByVal outFilename As String) As Boolean
            Dim zreslt As Boolean

            ' The current SQL log mode is saved so it can be put back after the export. Meanwhile,
            ' SQL logging is pointed at the work folder and outFilename.
            Dim SaveMode As DravaLia.DataAccess.AbstractDataBaseManager.SqlLogExportModeList = SharedInfo.MyDatabase.SqlLogExportMode
            SharedInfo.MyDatabase.SqlLogExportMode = 2
            SharedInfo.MyDatabase.SqlLogFilePath = WorkFolder
            SharedInfo.MyDatabase.SqlLogFileName = outFilename

            Dim SqlStr As String = "SELECT * FROM " & tname
            Dim rdr As DravaLia.DataAccess.AbstractDataReader = SharedInfo.MyDatabase.ExecuteReader(SqlStr)
            Dim oneLine As String
            ' Values are written comma-separated and without enclosing quotes.
            Dim CSVWriter As DravaLia.IO.ExportCsvWriter = New DravaLia.IO.ExportCsvWriter()
            Using CSVWriter
                CSVWriter.IsEncircle = False
                CSVWriter.Delimiter = ","

                CSVWriter.Open(WorkFolder + "\" + outCSV, False)
                Do While rdr.Read
                    For index As Integer = 0 To rdr.FieldCount - 1 Step 1
                        ' CR and LF are removed from each value so that every database row becomes
                        ' exactly one CSV line.
                        oneLine = rdr.Item(index).ToString().Replace(vbCr, "").Replace(vbLf, "")
                        CSVWriter.WriteFieldAppend(oneLine)
                    Next
                    ' This closes the current record once every column of the row has been
                    ' appended.
                    CSVWriter.WriteFieldEnd()
                Loop
            End Using

            'DB記録終了処理
            SharedInfo.MyDatabase.SqlLogExportMode = SaveMode
            ' The log path and name are cleared after the saved mode is restored, which ends
            ' logging into the work folder.
            SharedInfo.MyDatabase.SqlLogFilePath = ""
            SharedInfo.MyDatabase.SqlLogFileName = ""

            zreslt = True

            Return zreslt
        End Function

        ''' <summary>
        ''' DLLバージョン情報
        ''' </summary>
        ''' <param name="tname">ファイル名称</param>
        ''' <param name="outFilename">出力ファイル名</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function getVersion(ByVal tname As String, ByVal outFilename As String) As Boolean
            Dim zreslt As Boolean

            ' Placeholders are expanded first, so the output records the resolved path.
            ' GetVersionInfo throws FileNotFoundException when the file is missing.
            tname = Me.replacePath(tname)
            Dim Info As FileVersionInfo = FileVersionInfo.GetVersionInfo(tname)
            Call WriteText(outFilename, "ファイル名「 " + tname + " 」" + vbCrLf)
            Call WriteText(outFilename, "Description : " + Info.FileDescription + vbCrLf)
            Call WriteText(outFilename, "FileVersion : " + Info.FileVersion + vbCrLf)
            ' The separator line ends each file's block, so repeated calls that share one output
            ' file stay readable.
            Call WriteText(outFilename, "==== ==== ==== ==== ==== ==== ==== ==== ==== ==== ==== " + vbCrLf)

            Return zreslt
        End Function

    End Class

End Namespace

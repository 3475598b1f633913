Namespace Utility
''' <summary>
''' SmartCatToolsファイル操作Utilityクラス
''' </summary>
Public Class FileIoUtility

#Region "ディレクトリの削除"
    ''' <summary>
    ''' ディレクトリの削除
    ''' </summary>
    ''' <param name="dir">Directori path</param>
    ''' <remarks></remarks>
    Public Shared Sub DeleteDirectory(ByVal dir As String)
        Dim dirInfo As IO.DirectoryInfo

        dirInfo = New IO.DirectoryInfo(dir)

        'すべてのファイルとフォルダからアクセス権Normalalにする
        RemoveReadonlyAttribute(dirInfo)

        ' Delete(True) removes the whole tree. Clearing read-only flags first is needed because a
        ' recursive delete throws on read-only entries. There is no Try here, so any failure goes
        ' straight to the caller.
        dirInfo.Delete(True)
    End Sub

    ''' <summary>
    ''' すべてのファイルとフォルダからアクセス権Normalalにする
    ''' </summary>
    ''' <param name="dirInfo">DirectoryInfo</param>
    ''' <remarks></remarks>
    Public Shared Sub RemoveReadonlyAttribute(ByVal dirInfo As IO.DirectoryInfo)

        ' Only entries with the ReadOnly bit set are changed; every other entry keeps its
        ' attributes.
        If (dirInfo.Attributes And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly Then
            ' Assigning Normal replaces every attribute, not just ReadOnly, so a Hidden plus
            ' ReadOnly directory ends up with neither flag.
            dirInfo.Attributes = IO.FileAttributes.Normal
        End If

        'ファイルについて
        For Each fileInfo As IO.FileInfo In dirInfo.GetFiles
            If (fileInfo.Attributes And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly Then
                fileInfo.Attributes = IO.FileAttributes.Normal
            End If
        Next

        'ディレクトリについて再帰処理
        For Each subDirInfo As IO.DirectoryInfo In dirInfo.GetDirectories
            ' The recursion goes depth-first into each subdirectory, so every level of the tree is
            ' cleared before any delete runs.
            RemoveReadonlyAttribute(subDirInfo)
        Next
    End Sub
#End Region


#Region "１階層目のフォルダもファイルの回収"
    ''' <summary>
    ''' フォルダ・ファイルをすべて削除が有ります。
    ''' </summary>
    ''' <param name="astrDesFolderName">削除先フォルダ名</param>
    ''' <returns>成功=TRUE、失敗=FALSE</returns>
    ''' <remarks></remarks>
    Public Shared Function DeleteFolder(ByVal astrDesFolderName As String) As Boolean

        ' The result stays False unless every step below completes.
        Dim lblnReturnValue As Boolean = False '関数の戻り値

        '関数開始
        Try

            ' The folder itself is kept and only its contents are removed. A missing folder or a
            ' locked file raises an exception that is swallowed, so the result is False and some
            ' entries may already be gone.
            Dim dirInfo As New IO.DirectoryInfo(astrDesFolderName)

            '当フォルダ内のすべてのファイルからアクセス権Normalalにする
            RemoveReadonlyAttribute(dirInfo)

            ' Only top-level files are listed here; nested files go with their parent directory in
            ' the loop below.
            Dim LIST_FILES() As String = IO.Directory.GetFiles(astrDesFolderName)

            '第１階層目のファイルの取得・削除
            Dim strTmpFileName As String
            For Each strTmpFileName In LIST_FILES
                '削除実行
                IO.File.Delete(strTmpFileName)

            Next

            '第１階層目のフォルダの取得・削除
            For Each di As IO.DirectoryInfo In dirInfo.GetDirectories()
                ' The recursive delete succeeds on read-only entries because
                ' RemoveReadonlyAttribute has already cleared them for the whole tree.
                di.Delete(True)
            Next

            '正常終了
            lblnReturnValue = True

        Catch ex As Exception
            '※無処理

        End Try

        Return lblnReturnValue

    End Function
#End Region

End Class
End Namespace

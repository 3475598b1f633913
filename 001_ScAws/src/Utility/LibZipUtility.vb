' Creates and extracts zip archives with DotNetZip, writing each step of progress to the console.
' The two compress methods each build a new archive with best compression and error skipping, add
' either a whole folder or one file, and save it to the target path. The extract method reads an
' archive and writes all its entries into a folder, replacing files that already exist. All three
' use the same Shift_JIS encoding field for entry names, so names written here decode the same way
' when read back. Progress events are routed to two private handlers.
Imports System.Text
Imports Ionic.Zip

Namespace Utility

Public Class LibZipUtility

    ''' <summary>
    ''' Shared by writing and reading so that non-ASCII entry names round-trip between the compress
    ''' methods and extractZip.
    ''' </summary>
    Private myEncode As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")

    Public Sub New()

    End Sub

    ''' <summary>
    ''' フォルダーを圧縮(ディレクトリ単位)
    ''' </summary>
    ''' <param name="strFolderPath">圧縮するフォルダーパス</param>
    ''' <param name="strZipFilePath">圧縮するファイル名(フルパス)</param>
    ''' <remarks></remarks>
    Public Sub compressZip_Folder(ByVal strFolderPath As String, ByVal strZipFilePath As String)
        '圧縮するファイル名が存在する場合の動作
        '上書き保存する

        Using zip As New ZipFile()
            ' Entry names the default zip encoding cannot represent are stored in Shift_JIS
            ' instead.
            zip.ProvisionalAlternateEncoding = myEncode

            '圧縮レベル
            'BestSpeed...速度と品質のバランスの取れた設定
            'Default...圧縮速度より品質を優先
            'BestCompression...圧縮速度を犠牲にして、最大限の品質を達成
            'None...無圧縮
            zip.CompressionLevel = Ionic.Zlib.CompressionLevel.BestCompression

            ' Zip64 extensions are written only when sizes or entry counts exceed what the classic
            ' zip format holds.
            zip.UseZip64WhenSaving = Zip64Option.AsNecessary
            ' With Skip, a file that fails while being added is left out and the save continues
            ' rather than throwing.
            zip.ZipErrorAction = ZipErrorAction.Skip
            AddHandler zip.SaveProgress, AddressOf zip_SaveProgress
            ' AddDirectory places the folder's contents at the archive root, walking subfolders as
            ' well.
            zip.AddDirectory(strFolderPath)
            ' Saving is what raises the SaveProgress events, so the handler must be attached
            ' before this call.
            zip.Save(strZipFilePath)
        End Using
    End Sub

    ''' <summary>
    ''' ファイル単体を圧縮
    ''' </summary>
    ''' <param name="strFilePath">圧縮したいファイル名</param>
    ''' <param name="strZipFilePath">圧縮後のファイル名</param>
    ''' <remarks></remarks>
    Public Sub compressZip_File(ByVal strFilePath As String, ByVal strZipFilePath As String)
        ' Unlike the folder method, no Zip64 option is set here, so the library default applies.
        Using zip As New ZipFile()
            zip.ProvisionalAlternateEncoding = myEncode
            zip.CompressionLevel = Ionic.Zlib.CompressionLevel.BestCompression
            zip.ZipErrorAction = ZipErrorAction.Skip
            AddHandler zip.SaveProgress, AddressOf zip_SaveProgress
            ' An empty in-archive path stores the file at the root under its bare name, dropping
            ' its source folders.
            zip.AddFile(strFilePath, "")
            zip.Save(strZipFilePath)
        End Using
    End Sub

    ''' <summary>
    ''' 解凍
    ''' </summary>
    ''' <param name="strZipFilePath">対象のファイル名</param>
    ''' <param name="strExtFolderPath">展開するフォルダ名</param>
    ''' <remarks></remarks>
    Public Sub extractZip(ByVal strZipFilePath As String, ByVal strExtFolderPath As String)
        ' Reading with the same Shift_JIS encoding decodes names written by the compress methods.
        Using zip As ZipFile = ZipFile.Read(strZipFilePath, New ReadOptions With {.Encoding = myEncode})
            AddHandler zip.ExtractProgress, AddressOf zip_ExtractProgress
            '既存のファイルが存在する場合は上書きする
            zip.ExtractExistingFile = ExtractExistingFileAction.OverwriteSilently
            '展開する
            zip.ExtractAll(strExtFolderPath)
        End Using
    End Sub

    ''' <summary>
    ''' 圧縮時のイベントをコンソールに出力するイベントハンドラ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub zip_SaveProgress(ByVal sender As Object, ByVal e As Ionic.Zip.SaveProgressEventArgs)
        ' Only five save event types are printed; any other event type passes through without
        ' output.
        Select Case (e.EventType)

            ' 圧縮開始
            Case ZipProgressEventType.Saving_Started
                Console.WriteLine("{0} の作成開始", e.ArchiveName)
                Exit Select

            ' エントリの開始（圧縮開始）
            Case ZipProgressEventType.Saving_BeforeWriteEntry
                Console.WriteLine("{0} の書き込み開始", e.CurrentEntry.FileName)
                Exit Select

            ' エントリの開始（圧縮開始）～終了（圧縮完了）の間に定期的に呼ばれる
            Case ZipProgressEventType.Saving_EntryBytesRead
                ' Raised repeatedly for one entry, e.g. "32768/100000 バイト 書き込みました" partway through
                ' a 100000-byte file.
                Console.WriteLine("{0}/{1} バイト 書き込みました", e.BytesTransferred, e.TotalBytesToTransfer)
                Exit Select

            ' エントリの終了（圧縮完了）
            Case ZipProgressEventType.Saving_AfterWriteEntry
                Console.WriteLine("{0} の書き込み終了", e.CurrentEntry.FileName)
                ' Prints the total before the saved count, e.g. 10 entries with 3 done gives "10
                ' 個中 3 個".
                Console.WriteLine("{0} 個中 {1} 個のエントリの書き込みが完了しました", e.EntriesTotal, e.EntriesSaved)
                Exit Select

            ' 圧縮終了
            Case ZipProgressEventType.Saving_Completed
                Console.WriteLine("{0} の作成終了", e.ArchiveName)
                Exit Select
        End Select
    End Sub

    ''' <summary>
    ''' 展開時のイベントをコンソールに出力するイベントハンドラ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub zip_ExtractProgress(ByVal sender As Object, ByVal e As Ionic.Zip.ExtractProgressEventArgs)
        ' Only the start, byte-progress and end events of each entry are printed during
        ' extraction.
        Select Case (e.EventType)
            ' 展開開始
            Case ZipProgressEventType.Extracting_BeforeExtractEntry
                Console.WriteLine("{0} の展開を開始", e.CurrentEntry.FileName)
                Console.WriteLine("展開先:{0}", e.ExtractLocation)
                Exit Select

            ' エントリの開始（展開開始）～終了（展開完了）の間に定期的に呼ばれる
            Case ZipProgressEventType.Extracting_EntryBytesWritten
                Console.WriteLine("{0}/{1} バイト展開しました", e.BytesTransferred, e.TotalBytesToTransfer)
                Exit Select

            ' 展開完了
            Case ZipProgressEventType.Extracting_AfterExtractEntry
                Console.WriteLine("{0} の展開が終了", e.CurrentEntry.FileName)
                Exit Select
        End Select
    End Sub
End Class

End Namespace

' Creates and extracts ZIP archives with the Ionic.Zip library, using Shift_JIS to encode entry
' names. Compressing a folder or a single file uses best compression and skips entries that fail.
' Creating and extracting both report progress through handlers that write to the console.
Imports Ionic.Zip
Imports Ionic.Zlib
Imports System.Text

Namespace Utility

Public Class LibZipUtility

    ''' <summary>
    ''' Shared by compression and extraction, so names written by this class are read back with the
    ''' same encoding.
    ''' </summary>
    Private myEncode As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")

    ''' <summary>
    ''' 指定フォルダをZIP圧縮
    ''' </summary>
    Public Sub compressZip_Folder(ByVal strFolderPath As String, ByVal strZipFilePath As String)

        Using zip As ZipFile = New ZipFile

            zip.ProvisionalAlternateEncoding = myEncode
            zip.CompressionLevel = Ionic.Zlib.CompressionLevel.BestCompression
            ' Zip64 extensions are added only when sizes or entry counts need them;
            ' compressZip_File does not set this and keeps the library default.
            zip.UseZip64WhenSaving = Zip64Option.AsNecessary
            ' Skip makes the save continue past files that cannot be read instead of throwing, so
            ' the archive can lack some files without any error reaching the caller.
            zip.ZipErrorAction = ZipErrorAction.Skip
            AddHandler zip.SaveProgress, AddressOf zip_SaveProgress
            ' Adds the folder's files and subfolders; the save handler then reports each entry as
            ' it is written.
            zip.AddDirectory(strFolderPath)
            zip.Save(strZipFilePath)

        End Using

    End Sub

    ''' <summary>
    ''' 指定ファイルをZIP圧縮
    ''' </summary>
    Public Sub compressZip_File(ByVal strFilePath As String, ByVal strZipFilePath As String)

        Using zip As ZipFile = New ZipFile

            zip.ProvisionalAlternateEncoding = myEncode
            zip.CompressionLevel = Ionic.Zlib.CompressionLevel.BestCompression
            zip.ZipErrorAction = ZipErrorAction.Skip
            AddHandler zip.SaveProgress, AddressOf zip_SaveProgress
            ' An empty in-archive directory stores the file at the archive root without its source
            ' folders; e.g. C:\work\a.txt becomes a.txt.
            zip.AddFile(strFilePath, "")
            zip.Save(strZipFilePath)

        End Using

    End Sub

    Public Sub extractZip(ByVal strZipFilePath As String, ByVal strExtFolderPath As String)

        Using zip As ZipFile = ZipFile.Read(strZipFilePath, myEncode)
            AddHandler zip.ExtractProgress, AddressOf zip_ExtractProgress
            ' Files already in the target folder with the same relative path are replaced without
            ' prompting or raising an error.
            zip.ExtractExistingFile = ExtractExistingFileAction.OverwriteSilently
            zip.ExtractAll(strExtFolderPath)

        End Using

    End Sub

    '圧縮の進捗状況を表示する
    Private Sub zip_SaveProgress(ByVal sender As Object, ByVal e As Ionic.Zip.SaveProgressEventArgs)
        ' Only the start, per-entry and completion events are printed, and other save event types
        ' produce no output; Saving_EntryBytesRead fires repeatedly while an entry is written, so
        ' large files print many lines.
        Select Case e.EventType
            Case Ionic.Zip.ZipProgressEventType.Saving_Started
                Console.WriteLine("{0} の作成開始", e.ArchiveName)
            Case Ionic.Zip.ZipProgressEventType.Saving_BeforeWriteEntry
                Console.WriteLine("{0} の書き込み開始", e.CurrentEntry.FileName)
            Case Ionic.Zip.ZipProgressEventType.Saving_EntryBytesRead
                Console.WriteLine("{0}/{1} バイト 書き込みました", _
                    e.BytesTransferred, e.TotalBytesToTransfer)
            Case Ionic.Zip.ZipProgressEventType.Saving_AfterWriteEntry
                Console.WriteLine("{0} の書き込み終了", e.CurrentEntry.FileName)
                Console.WriteLine("{0} 個中 {1} 個のエントリの書き込みが完了しました", _
                    e.EntriesTotal, e.EntriesSaved)
            Case Ionic.Zip.ZipProgressEventType.Saving_Completed
                Console.WriteLine("{0} の作成終了", e.ArchiveName)
        End Select
    End Sub

    '展開の進捗状況を表示する
    Private Sub zip_ExtractProgress(ByVal sender As Object, ByVal e As Ionic.Zip.ExtractProgressEventArgs)
        ' Prints the target folder once per entry before that entry is extracted; other extract
        ' event types produce nothing.
        Select Case e.EventType
            Case Ionic.Zip.ZipProgressEventType.Extracting_BeforeExtractEntry
                Console.WriteLine("{0} の展開を開始", e.CurrentEntry.FileName)
                Console.WriteLine("展開先:{0}", e.ExtractLocation)
            Case Ionic.Zip.ZipProgressEventType.Extracting_EntryBytesWritten
                Console.WriteLine("{0}/{1} バイト展開しました", _
                    e.BytesTransferred, e.TotalBytesToTransfer)
            Case Ionic.Zip.ZipProgressEventType.Extracting_AfterExtractEntry
                Console.WriteLine("{0} の展開が終了", e.CurrentEntry.FileName)
        End Select
    End Sub

End Class
End Namespace

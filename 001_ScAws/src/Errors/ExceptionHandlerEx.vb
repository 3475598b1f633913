' Extends the base exception handler so that each caught exception is first written to the
' application log. The base file output is then redirected to a new, timestamp-named file in the
' same folder as the configured log file.
Option Strict On
Option Explicit On

Imports LorvaNex

Namespace Errors
    ''' <summary>
    ''' Exception Handler.
    ''' </summary>
    Public Class ExceptionHandlerEx
        Inherits DravaLia.Errors.ExceptionHandler

        ''' <summary>
        ''' 例外ログをファイル出力する
        ''' </summary>
        ''' <param name="ex">出力したい例外</param>
        ''' <param name="isConsole">コンソール有無。Windows アプリケーションの場合は必ず False を設定してください。</param>
        ''' <remarks></remarks>
        Protected Overrides Sub CatchError(ByVal ex As Exception, ByVal isConsole As Boolean)
            ' Application logging comes first and any failure in it is swallowed, so the base file
            ' output below still runs.
            Try
                Dim logparam As Hashtable = LogWriterUtility.LogAdd("エラー情報", Utility.LogMessageUtility.GetBaseExceptionInfo(ex, ""), Nothing)
                LogWriterUtility.LogError(ex.Message, logparam)
            Catch inex As Exception
                '出力失敗時はしかたないのでログ出力はしない
            End Try

            ' Keeps everything up to and including the last backslash. With no backslash,
            ' LastIndexOf gives -1, the directory becomes empty and the file name is used as a
            ' relative path.
            Dim ErrLogFileDir As String = MyBase.LogFilePath.Substring(0, MyBase.LogFilePath.LastIndexOf("\") + 1)
            ' FFF drops trailing zeros from the milliseconds, so names end in zero to three
            ' fraction digits.
            Dim ErrLogFileName As String = "NorrotoSystemError_" & Format(Now, "yyyyMMdd_HHmmssFFF") & ".log"

            '保存フォルダは既存のログ出力先を使用し、保存ファイル名を日時ベースで設定する。
            MyBase.LogFilePath = ErrLogFileDir & ErrLogFileName
            ' LogFilePath stays changed after this call. The next error still rebuilds the path
            ' from the same directory part, so files keep landing in one folder.
            MyBase.CatchError(ex, isConsole)
        End Sub
    End Class
End Namespace

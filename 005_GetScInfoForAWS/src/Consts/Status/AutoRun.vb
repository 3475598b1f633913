Namespace Consts.Status
''' <summary>
''' Codes for automatic import runs. WARNING_IMPORT is "1" and WARNING_SKIP is "0", so the flag
''' means import despite warnings.
''' </summary>
Public Class AutoRun

    '***** ファイル有りチェック定数 *****
    ''' <summary> ファイル名チェック </summary>
    Public Const FILECHK_FILENAME As String = "1"
    ''' <summary> バイトチェック </summary>
    Public Const FILECHK_BYTE As String = "2"
    ''' <summary> トリガチェック </summary>
    Public Const FILECHK_TRIGGER As String = "3"

    '***** インポート単位定数 *****
    ''' <summary> ファイル単位 </summary>
    Public Const IMPUNIT_FILE As String = "1"
    ''' <summary> フォルダ単位 </summary>
    Public Const IMPUNIT_FOLDER As String = "2"

    '***** データ中の警告(インポートするかしないか？) *****
    ''' <summary> データ中の警告があっても、インポートを行う </summary>
    Public Const WARNING_IMPORT As String = "1"

    ''' <summary> データ中の警告があれば、インポートスキップ </summary>
    Public Const WARNING_SKIP As String = "0"
End Class
End Namespace

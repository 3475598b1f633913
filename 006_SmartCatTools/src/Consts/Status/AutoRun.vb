' Defines codes for automatic runs in three independent groups: file-check method ("1" name, "2"
' bytes, "3" trigger), import unit ("1" file, "2" folder), and warning handling ("1" import, "0"
' skip). Values repeat across groups, so a code means something only within its own group.
Namespace Consts.Status
Public Class AutoRun
    ''' <summary>ファイルチェックのファイル名</summary>
    Public Const FILECHK_FILENAME As String = "1"
    ''' <summary>ファイルチェックのバイト</summary>
    Public Const FILECHK_BYTE As String = "2"
    ''' <summary>ファイルチェックのトリガー</summary>
    Public Const FILECHK_TRIGGER As String = "3"

    ''' <summary>取込単位のファイル単位</summary>
    Public Const IMPUNIT_FILE As String = "1"
    ''' <summary>取込単位のフォルダ単位</summary>
    Public Const IMPUNIT_FOLDER As String = "2"

    ''' <summary>警告取込のあり</summary>
    Public Const WARNING_IMPORT As String = "1"
    ''' <summary>警告取込のなし</summary>
    Public Const WARNING_SKIP As String = "0"
End Class
End Namespace

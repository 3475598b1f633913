Namespace Consts.Status
''' <summary>
''' Import file format codes: "0" CSV, "1" Fix, "2" Excel.
''' </summary>
Public Class FileType

    ''' <summary> Csvファイル </summary>
    Public Const FileTypeCsv As String = "0"

    ''' <summary> Fixファイル </summary>
    Public Const FlgTypeFix As String = "1"

    ''' <summary> Excelファイル </summary>
    Public Const FlgTypeXls As String = "2"

End Class
End Namespace

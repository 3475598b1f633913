Namespace Entity

    ''' <summary>
    ''' ExcelファイルのImport時に各行を読み込む際に参照するEntityのベースクラスです。
    ''' </summary>
    ''' <remarks></remarks>
    Public MustInherit Class ImportDataExcelEntityBase
        Inherits ImportDataEntityBase

    End Class

End Namespace

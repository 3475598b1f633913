Namespace Entity

    ''' <summary>
    ''' Import時に各行を読み込む際に参照するEntityのベースクラスです。
    ''' </summary>
    ''' <remarks></remarks>
    Public MustInherit Class ImportDataEntityBase

        ''' <summary>読込み行番号（1からの通番）を取得／設定します</summary>
        Public Property ReadRowNo As Integer = 0

        ''' <summary>読込み対象外の行の場合[ True ]</summary>
        Public Property IsSkipRow As Boolean = False

        ''' <summary>行にエラーがある場合[ True ]</summary>
        Public Overridable Property IsErrorRow As Boolean = False

    End Class

End Namespace

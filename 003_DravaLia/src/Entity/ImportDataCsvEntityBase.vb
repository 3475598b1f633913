Namespace Entity

    ''' <summary>
    ''' CSVファイルのImport時に各行を読み込む際に参照するEntityのベースクラスです。
    ''' </summary>
    ''' <remarks></remarks>
    Public MustInherit Class ImportDataCsvEntityBase
        Inherits ImportDataEntityBase

        ''' <summary>行の読込み状態</summary>
        Public Enum RecordReadStatusList
            ''' <summary>正常に読み込めた</summary>
            Success = 0
            ''' <summary>項目に分割できなかった</summary>
            UnParse
            ''' <summary>項目数が定義に足りない</summary>
            CountUnder
        End Enum

        ''' <summary>行の読込み状態を取得／設定します</summary>
        Public Property RecordReadStatus As RecordReadStatusList = RecordReadStatusList.Success

        ''' <summary>行にエラーがある場合、または読込み状態が[ Success ]以外の場合[ True ]</summary>
        Public Overrides Property IsErrorRow As Boolean
            Get
                Return MyBase.IsErrorRow OrElse Me.RecordReadStatus <> RecordReadStatusList.Success
            End Get
            Set(value As Boolean)
                MyBase.IsErrorRow = value
            End Set
        End Property

    End Class

End Namespace

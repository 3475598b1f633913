' Carries a fully mapped row to OnReadDataEvents. ImportCsvReader fills the row number and both
' entities once every non-filler field is set: the import entity with values as read and the edit
' entity with the FieldTrim results.
Namespace IO

''' <summary>
''' エンティティ書き込み時のイベント
''' </summary>
''' <remarks></remarks>
Public Class ReadDataEntityWroteEventArgs(Of readEntity)
    Inherits EventArgs

#Region " プロパティ定義 "

    ''' <summary>対象行のIndex情報</summary>
    Public Property ReadRowNo() As Integer
        Get
            Return Me._readRowNo
        End Get
        Protected Friend Set(ByVal value As Integer)
            Me._readRowNo = value
        End Set
    End Property
    ''' <summary>
    ''' The same one-based line count the reader keeps, so empty lines still advance it.
    ''' </summary>
    Private _readRowNo As Integer = 0

    ''' <summary>取込用エンティティ</summary>
    Public Property EntityForImport() As readEntity
        Get
            Return Me._entityForImport
        End Get
        Protected Friend Set(ByVal value As readEntity)
            Me._entityForImport = value
        End Set
    End Property
    Private _entityForImport As readEntity = Nothing

    ''' <summary>編集用エンティティ</summary>
    Public Property EntityForEdit() As readEntity
        Get
            Return Me._entityForEdit
        End Get
        Protected Friend Set(ByVal value As readEntity)
            Me._entityForEdit = value
        End Set
    End Property
    Private _entityForEdit As readEntity = Nothing

    ''' <summary>スキップフラグ</summary>
    ''' <remarks>イベント内でスキップ行の判定を行った場合にはTrueをセットする</remarks>
    Public Property IsSkipRow() As Boolean
        Get
            Return Me._isSkipRow
        End Get
        Set(ByVal value As Boolean)
            Me._isSkipRow = value
        End Set
    End Property
    ''' <summary>
    ''' Has a public setter so a handler can mark the row, and defaults to False.
    ''' </summary>
    Private _isSkipRow As Boolean = False

#End Region

End Class

End Namespace

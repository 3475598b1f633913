' Reads a whole Npgsql result set into memory on construction, storing each row as a dictionary
' keyed by lower-cased column name. The Npgsql reader is then closed, so the connection is free
' for other commands while this reader is still in use. Read only advances an index into the
' stored rows. Lookups by position go through the ordered column-name list, and lookups by name go
' straight to the row dictionary.
Imports DravaLia.DataAccess
Imports Npgsql

''' <summary>
''' データベースデータ参照クラス（プリロードエミュレート型）
''' </summary>
Public Class DataPreloadReaderPostgres
    Inherits AbstractDataReader

    ''' <summary>
    ''' 情報格納コレクション
    ''' </summary>
    ''' <remarks></remarks>
    Protected _PreloadedData As New List(Of Dictionary(Of String, Object))

    ''' <summary>
    ''' Lower-cased column names in result order, filled only while reading the first row; with zero
    ''' rows the list stays empty and FieldCount is 0.
    ''' </summary>
    Protected _ColumnInfo As New List(Of String)

    ''' <summary>
    ''' 現在の格納コレクションインデックス情報
    ''' </summary>
    ''' <remarks></remarks>
    Protected _CurrentIndex As Integer = -1

    Public Sub New(reader As NpgsqlDataReader)
        Try
        ' Column names are captured only from the first row, and a second column with the same
        ' lower-cased name makes Add throw.
        If reader.Read Then
            Me._PreloadedData.Add(New Dictionary(Of String, Object))

            With Me._PreloadedData.Last
                For colIdx As Integer = 0 To reader.FieldCount - 1

                    .Add(reader.GetName(colIdx).ToLower, reader(colIdx))
                    _ColumnInfo.Add(reader.GetName(colIdx).ToLower)
                Next
            End With

            ' Later rows store values only, under the same lower-cased keys.
            Do While reader.Read
                Me._PreloadedData.Add(New Dictionary(Of String, Object))

                With Me._PreloadedData.Last
                    For colIdx As Integer = 0 To reader.FieldCount - 1
                        .Add(reader.GetName(colIdx).ToLower, reader(colIdx))
                    Next
                End With
            Loop
        End If
        Finally
            ' Closing in Finally releases the connection even when copying fails.
            reader.Close()
            reader.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' リード処理フック
    ''' </summary>
    ''' <returns>データ取得結果</returns>
    ''' <remarks></remarks>
    Protected Overrides Function OnRead() As Boolean
        ' The index starts at -1 and advances while a row exists at the next position. Example
        ' with 2 rows: the first Read checks 2 >= 1 and moves to 0, the second checks 2 >= 2 and
        ' moves to 1, and the third checks 2 >= 3 and returns False with the index left at 1.
        If Me._PreloadedData.Count >= Me._CurrentIndex + 2 Then
            Me._CurrentIndex += 1
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' クローズ処理フック
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClose()
        Me._PreloadedData = Nothing
        Me._ColumnInfo = Nothing
        Me._CurrentIndex = -1
    End Sub

    ''' <summary>
    ''' 列情報（インデックス）取得フック
    ''' </summary>
    ''' <param name="i">取得対象の列インデックス</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Default ReadOnly Property OnItem(i As Integer) As Object
        Get
            ' The position is mapped to a column name first, then looked up in the current row.
            Return Me._PreloadedData.Item(Me._CurrentIndex).Item(Me._ColumnInfo.Item(i))
        End Get
    End Property

    ''' <summary>
    ''' 列情報（列名）フック
    ''' </summary>
    ''' <param name="name">取得対象の列名</param>
    ''' <returns>取得データ</returns>
    ''' <remarks></remarks>
    Protected Overrides Default ReadOnly Property OnItem(name As String) As Object
        Get
            ' The name is lower-cased, so lookups ignore case.
            Return Me._PreloadedData.Item(Me._CurrentIndex).Item(name.ToLower)
        End Get
    End Property

    ''' <summary>
    ''' 列情報（列名）キー存在フラグフック
    ''' </summary>
    ''' <param name="name">列名</param>
    ''' <returns>成否フラグ</returns>
    ''' <remarks></remarks>
    Protected Overrides Function OnIsItemKey(name As String) As Boolean
        ' Before the first Read the column list is checked, because there is no current row yet.
        If Me._CurrentIndex < 0 Then
            Return Me._ColumnInfo.Contains(name.ToLower)
        Else
            Return Me._PreloadedData.Item(Me._CurrentIndex).ContainsKey(name.ToLower)
        End If
    End Function

    ''' <summary>
    ''' 列情報（インデックス by 列名）フック
    ''' </summary>
    ''' <param name="i">列インデックス</param>
    ''' <returns>列名</returns>
    ''' <remarks></remarks>
    Protected Overrides Function OnGetName(i As Integer) As String
        Return Me._ColumnInfo.Item(i)
    End Function

    ''' <summary>
    ''' 列情報（インデックス by 型情報）フック
    ''' </summary>
    ''' <param name="i"></param>
    ''' <returns>列データ型</returns>
    ''' <remarks></remarks>
    Protected Overrides Function OnGetFieldType(i As Integer) As Type
        ' The type comes from the value in the current row, so a NULL column reports DBNull and
        ' Read must have positioned a row first.
        Return Me._PreloadedData.Item(Me._CurrentIndex).Item(Me._ColumnInfo.Item(i)).GetType
    End Function

    ''' <summary>
    ''' 列数フック
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides ReadOnly Property OnFieldCount As Integer
        Get
            Return Me._ColumnInfo.Count
        End Get
    End Property

    ''' <summary>
    ''' データ存在フラグフック
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides ReadOnly Property OnHasRows As Boolean
        Get
            ' Depends only on the stored row count, not on the read position.
            Return Me._PreloadedData.Count >= 1
        End Get
    End Property

    ''' <summary>
    ''' リソース破棄処理フック
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnDisposable()
        Me._PreloadedData = Nothing
        Me._ColumnInfo = Nothing
        Me._CurrentIndex = -1
    End Sub
End Class

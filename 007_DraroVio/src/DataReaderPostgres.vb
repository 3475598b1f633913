Imports DravaLia.DataAccess
Imports Npgsql

''' <summary>
''' データベースデータ参照クラス
''' </summary>
<Obsolete("このオブジェクトをオープンしている間は、他のReaderがオープンできなくなるため、使用を推奨いたしません。")>
Public Class DataReaderPostgres
    Inherits AbstractDataReader

    ''' <summary>
    ''' データリーダー
    ''' </summary>
    ''' <remarks></remarks>
    Private _pgReader As NpgsqlDataReader

    ''' <summary>
    ''' Keys are the exact column names, so OnIsItemKey is case-sensitive. Duplicate column
    ''' names make Add throw in the constructor.
    ''' </summary>
    Private _itemKeyList As New Dictionary(Of String, String)

    ''' <summary>
    ''' Keeps the Npgsql reader open. The connection cannot run another reader until this one is
    ''' closed or disposed.
    ''' </summary>
    Public Sub New(reader As NpgsqlDataReader)
        Me._pgReader = reader

        Try
            For i As Integer = 0 To _pgReader.FieldCount - 1
                _itemKeyList.Add(reader.GetName(i), reader.GetName(i))
            Next
        Catch
            ' A duplicate column name throws here; the Npgsql reader is closed so the connection
            ' stays usable.
            reader.Close()
            reader.Dispose()
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' リード処理フック
    ''' </summary>
    ''' <returns>データ取得結果</returns>
    ''' <remarks></remarks>
    Protected Overrides Function OnRead() As Boolean
        ' Rows are streamed from the server, not buffered.
        Return Me._pgReader.Read
    End Function

    ''' <summary>
    ''' クローズ処理フック
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClose()
        Me._pgReader.Close()
    End Sub

    ''' <summary>
    ''' 列情報（インデックス）取得フック
    ''' </summary>
    ''' <param name="i">取得対象の列インデックス</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Default ReadOnly Property OnItem(i As Integer) As Object
        Get
            Return Me._pgReader(i)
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
            Return Me._pgReader(name)
        End Get
    End Property

    ''' <summary>
    ''' 列情報（列名）キー存在フラグフック
    ''' </summary>
    ''' <param name="name">列名</param>
    ''' <returns>成否フラグ</returns>
    ''' <remarks></remarks>
    Protected Overrides Function OnIsItemKey(name As String) As Boolean
        ' This check is case-sensitive, unlike the one in the preload reader.
        Return _itemKeyList.ContainsKey(name)
    End Function

    ''' <summary>
    ''' 列情報（インデックス by 列名）フック
    ''' </summary>
    ''' <param name="i">列インデックス</param>
    ''' <returns>列名</returns>
    ''' <remarks></remarks>
    Protected Overrides Function OnGetName(i As Integer) As String
        Return Me._pgReader.GetName(i)
    End Function

    ''' <summary>
    ''' 列情報（インデックス by 型情報）フック
    ''' </summary>
    ''' <param name="i"></param>
    ''' <returns>列データ型</returns>
    ''' <remarks></remarks>
    Protected Overrides Function OnGetFieldType(i As Integer) As Type
        Return Me._pgReader.GetFieldType(i)
    End Function

    ''' <summary>
    ''' 列数フック
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides ReadOnly Property OnFieldCount As Integer
        Get
            Return Me._pgReader.FieldCount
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
            Return Me._pgReader.HasRows
        End Get
    End Property

    ''' <summary>
    ''' リソース破棄処理フック
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnDisposable()
        ' The reader is closed before it is disposed.
        Me._pgReader.Close()
        Me._pgReader.Dispose()
    End Sub
End Class

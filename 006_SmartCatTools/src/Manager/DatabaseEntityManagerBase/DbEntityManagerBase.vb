' Provides two holders of a database access object for PostgreSQL work. DbEntityManagerBase is the
' generic base for per-table managers. It keeps the shared information and a MyDataBaseManager,
' and hands that object to the inherited DatabaseEntityManagerPostgres through GetDatabaseManager.
' It also adds table truncation and LIKE-pattern building around the table name that each subclass
' returns from GetMyTableNmae. DbEntityManagerPub holds the same pair with no entity type and runs
' statements on tables the caller names or on the whole database. Both give up the database object
' in Dispose, after which MyDatabase is Nothing and any method that goes through it fails with a
' null reference.
Option Explicit On

Imports SmartCatTools.DataAccess
Imports SmartCatTools.MyApplication
Imports DravaLia.DataAccess
Imports DraroVio

Namespace Manager.DatabaseEntityManagerBase
''' <summary>
''' データベースエンティティ操作クラス基底
''' </summary>
Public MustInherit Class DbEntityManagerBase(Of entityType)
    Inherits DraroVio.DatabaseEntityManagerPostgres(Of entityType) _
         : Implements IDisposable

    ''' <summary>
    ''' Set only by the constructors and cleared by Dispose; the two public properties and
    ''' GetDatabaseManager read them.
    ''' </summary>
    Private _sharedInfo As SmartCatTools.MyApplication.SharedInformation
    Private _myDatabase As SmartCatTools.DataAccess.MyDataBaseManager
    ''' <summary>
    '''     DbEntityManagerBaseクラスを新しく作成します.
    ''' </summary>
    ''' <param name="sInfo">
    ''' システム内で利用する情報
    ''' </param>
    Public Sub New(ByVal sInfo As SharedInformation)
        _sharedInfo = sInfo
        ' The database object is whatever sInfo.MyDatabase returns, so Dispose later calls
        ' Disposable on that object too.
        _myDatabase = _sharedInfo.MyDatabase
    End Sub
    ''' <summary>
    '''     DbEntityManagerBaseクラスを新しく作成します.
    ''' </summary>
    ''' <param name="sInfo">
    ''' システム内で利用する情報
    ''' </param>
    ''' <param name="db">
    ''' システム内で利用するデータベースオブジェクト
    ''' </param>
    Public Sub New(ByVal sInfo As SharedInformation, ByVal db As MyDataBaseManager)
        _sharedInfo = sInfo
        ' Lets the caller choose the database object; sInfo is then kept only for SharedInfo and
        ' is not used to reach a database.
        _myDatabase = db
    End Sub

    ''' <summary>
    '''     システム内で利用する情報
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property SharedInfo As SharedInformation
        Get

            Return _sharedInfo
        End Get
    End Property

    ''' <summary>
    '''     現在、このクラスが持つデータベースアクセスオブジェクト.
    ''' </summary>
    Public ReadOnly Property MyDatabase As SmartCatTools.DataAccess.MyDataBaseManager
        Get
            Return _myDatabase
        End Get
    End Property

    ''' <summary>
    ''' 自身が定義するテーブルをTruncateする
    ''' </summary>
    Public Function TruncateTable() As Integer
        Dim sql As New SqlBuilder

        sql.Clear()
        ' The table name comes from the subclass's GetMyTableNmae and goes into the SQL text as
        ' is; the method returns what ExecuteNonQuery returns.
        sql.AddSqlLine($"Truncate Table {GetMyTableNmae()}")

        Return _myDatabase.ExecuteNonQuery(sql.ToSql)
    End Function

#Region "Dispose"
    ''' <summary>
    ''' Disposable is called even when the object came from sInfo, so nothing else should still use
    ''' that object afterward. A second Dispose does no more, because the field is Nothing by then.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _sharedInfo = Nothing
        If _myDatabase IsNot Nothing Then
            _myDatabase.Disposable()
            _myDatabase = Nothing
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Gives the inherited base the database object held here; after Dispose this returns Nothing.
    ''' </summary>
    Protected Overrides Function GetDatabaseManager() As AbstractDataBaseManager
        Return _myDatabase
    End Function

    ''' <summary>
    '''     LIKE句での文字列設定を行います.
    ''' </summary>
    ''' <param name="value"> 設定対象 </param>
    ''' <param name="prefixMatch"> 前方一致なら true </param>
    ''' <param name="suffixMatch"> 後方一致なら true </param>
    ''' <param name="escapeChar"> エスケープ文字 </param>
    ''' <returns> LIKE句用の文字列 </returns>
    Protected Overridable Function GetLikeSql(ByVal value As String _
                                   , Optional ByVal prefixMatch As Boolean = True _
                                   , Optional ByVal suffixMatch As Boolean = True _
                                   , Optional ByVal escapeChar As String = "\") As String
        ' Percent and underscore are escaped before wildcards are added, so only the added % signs
        ' act as wildcards. The caller's LIKE clause must use the same escape character; the
        ' default backslash matches PostgreSQL's default LIKE escape.
        If Not String.IsNullOrEmpty(value) Then
            ' LIKE の%エスケープ
            value = value.Replace("%", escapeChar & "%")
            ' LIKE の_エスケープ
            value = value.Replace("_", escapeChar & "_")

            ' 前方一致
            If prefixMatch Then
                ' prefixMatch puts % at the end. With defaults, "10%_a" becomes "%10\%\_a%".
                ' Null or empty input is returned unchanged, without wildcards.
                value &= "%"
            End If
            ' 後方一致
            If suffixMatch Then
                ' suffixMatch puts % at the front. With both flags False, the escaped value comes
                ' back with no wildcard and matches only exact text.
                value = "%" & value
            End If
        End If

        Return value
    End Function
End Class

''' <summary>
''' Has the same fields, constructors and Dispose as DbEntityManagerBase, but no entity type or
''' inherited base; each method takes its table name from the caller or works on the whole database.
''' </summary>
Public Class DbEntityManagerPub
    Implements IDisposable

    Private _sharedInfo As SmartCatTools.MyApplication.SharedInformation
    Private _myDatabase As SmartCatTools.DataAccess.MyDataBaseManager
    ''' <summary>
    '''     DbEntityManagerPubクラスを新しく作成します.
    ''' </summary>
    ''' <param name="sInfo">
    ''' システム内で利用する情報
    ''' </param>
    Public Sub New(ByVal sInfo As SharedInformation)
        _sharedInfo = sInfo
        _myDatabase = sInfo.MyDatabase
    End Sub
    ''' <summary>
    '''     DbEntityManagerPubクラスを新しく作成します.
    ''' </summary>
    ''' <param name="sInfo">
    ''' システム内で利用する情報
    ''' </param>
    ''' <param name="db">
    ''' システム内で利用するデータベースオブジェクト
    ''' </param>
    Public Sub New(ByVal sInfo As SharedInformation, ByVal db As MyDataBaseManager)
        _sharedInfo = sInfo
        _myDatabase = db
    End Sub

    ''' <summary>
    '''     システム内で利用する情報
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property SharedInfo As SharedInformation
        Get
            Return _sharedInfo
        End Get
    End Property

    ''' <summary>
    '''     現在、このクラスが持つデータベースアクセスオブジェクト.
    ''' </summary>
    Public ReadOnly Property MyDatabase As SmartCatTools.DataAccess.MyDataBaseManager
        Get
            Return _myDatabase
        End Get
    End Property

#Region "Dispose"
    Public Sub Dispose() Implements IDisposable.Dispose
        _sharedInfo = Nothing
        If _myDatabase IsNot Nothing Then
            _myDatabase.Disposable()
            _myDatabase = Nothing
        End If
    End Sub

#End Region

    Public Sub GatherSchemaStats()
        Dim sql As New SqlBuilder
        sql.AddSqlLine($"VACUUM ANALYZE")

        ' The timeout is raised to 3600 before the statement and ClearProperties follows the
        ' execute, the same sequence GatherTableStats uses.
        MyDatabase.CommandTimeout = 3600
        MyDatabase.ExecuteNonQuery(sql.ToSql)
        MyDatabase.ClearProperties()
    End Sub
    Public Sub GatherTableStats(ByVal tabName As String)
        Dim sql As New SqlBuilder
        sql.AddSqlLine($"VACUUM ANALYZE {tabName}")

        MyDatabase.CommandTimeout = 3600
        ' CR LF pairs in the built text become spaces, so the statement is sent as one line.
        ' tabName is placed unquoted, so a name that needs quoting must arrive already quoted.
        MyDatabase.ExecuteNonQuery(sql.ToSql.Replace(ControlChars.CrLf, " "))
        MyDatabase.ClearProperties()
    End Sub
    Public Function GetTableNames() As List(Of String)
        Dim result As New List(Of String)
        Dim sql As New SqlBuilder

        ' Table names are read from USER_TABLES in name order. When there are no rows, the method
        ' returns an empty list, not Nothing.
        sql.AddSqlLine("Select TABLE_NAME")
        sql.AddSqlLine("  From USER_TABLES")
        sql.AddSqlLine(" Order By")
        sql.AddSqlLine("       TABLE_NAME")
        MyDatabase.AddBindInfo(sql)

        Using reader As AbstractDataReader = MyDatabase.ExecuteReader(sql.ToSql)
            If reader.HasRows = False Then
                Return result
            End If
            While reader.Read
                result.Add(reader.ItemStr("TABLE_NAME"))
            End While
            Return result
        End Using

    End Function

    ''' <summary>
    ''' 指定したテーブルをTruncateする
    ''' </summary>
    ''' <param name="tblName"></param>
    Public Function TruncateTable(ByVal tblName As String) As Integer
        Dim sql As New SqlBuilder

        sql.Clear()
        ' tblName is inserted as given, so a schema-qualified or quoted name passes through
        ' unchanged.
        sql.AddSqlLine($"Truncate Table {tblName}")

        Return MyDatabase.ExecuteNonQuery(sql.ToSql)
    End Function

End Class
End Namespace

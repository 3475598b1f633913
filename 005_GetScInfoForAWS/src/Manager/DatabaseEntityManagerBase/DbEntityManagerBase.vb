' Abstract base for table managers built on DatabaseEntityManagerPostgres. It holds the
' SharedInformation and the MyDataBaseManager, and hands that manager to the base through
' GetDatabaseManager. Subclasses supply the table name through GetMyTableNmae, which TruncateTable
' uses. GetLikeSql builds escaped LIKE patterns. Dispose releases the database manager, so an
' instance cannot be used afterwards.
Imports LorvaNex
Imports DravaLia.DataAccess
Imports DravaLia.IO
Imports DravaLia.Manager
Imports GetScInfoForAWS.DataAccess
Imports GetScInfoForAWS.MyApplication
Imports GetScInfoForAWS.Utility

Namespace Manager.DatabaseEntityManagerBase
    Public MustInherit Class DbEntityManagerBase(Of entityType)
        Inherits DraroVio.DatabaseEntityManagerPostgres(Of entityType)
        Implements IDisposable

        Private _sharedInfo As SharedInformation
        Private _myDatabase As MyDataBaseManager

        ''' <summary>
        ''' Takes the database manager from sInfo, so Dispose later releases that same manager.
        ''' </summary>
        Public Sub New(sInfo As SharedInformation)
            _sharedInfo = sInfo

            _myDatabase = _sharedInfo.MyDatabase
        End Sub

        ''' <summary>
        ''' Uses the given manager instead of the one held in sInfo.
        ''' </summary>
        Public Sub New(sInfo As SharedInformation, db As MyDataBaseManager)
            _sharedInfo = sInfo

            _myDatabase = db
        End Sub

        Public ReadOnly Property SharedInfo As SharedInformation
            Get
                Return _sharedInfo
            End Get
        End Property

        Public ReadOnly Property MyDatabase As MyDataBaseManager
            Get
                Return _myDatabase
            End Get
        End Property

        Public Function TruncateTable() As Integer
            Dim sql = New SqlBuilder()
            sql.Clear()
            ' The table name is joined into the statement as plain text; the method returns
            ' whatever ExecuteNonQuery returns.
            sql.AddSqlLine("Truncate Table " & GetMyTableNmae())
            Return MyDatabase.ExecuteNonQuery(sql.ToSql())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            _sharedInfo = Nothing

            ' The field is set to Nothing after Disposable, so a second Dispose call does not
            ' release the manager again.
            If _myDatabase IsNot Nothing Then
                _myDatabase.Disposable()
                _myDatabase = Nothing
            End If

        End Sub

#Region "Override Methods"

        Protected Overrides Function GetDatabaseManager() As AbstractDataBaseManager
            Return _myDatabase
        End Function

#End Region

#Region "Protected Method"

        ''' <summary>
        ''' 文字列を検索用文字列に変換する
        ''' </summary>
        ''' <param name="value">検索文字列</param>
        ''' <param name="prefixMatch">あいまい検索の場合にTrueを指定する</param>
        ''' <param name="suffixMatch">あいまい検索の場合にTrueを指定する</param>
        ''' <param name="escapeChar">エスケープ文字を指定する</param>
        ''' <returns>あいまい検索用の文字列</returns>
        Protected Overridable Function GetLikeSql( _
            value As String, _
            Optional prefixMatch As Boolean = True, _
            Optional suffixMatch As Boolean = True, _
            Optional escapeChar As String = "\") _
        As String

            ' Null or empty input comes back unchanged, with no wildcards. Example with the
            ' defaults: "a_b%" becomes "a\_b\%", then "a\_b\%%", then "%a\_b\%%".
            If String.IsNullOrEmpty(value) Then
                Return value
            End If

            value = value.Replace("%", escapeChar & "%")
            value = value.Replace("_", escapeChar & "_")
            ' prefixMatch adds the trailing wildcard, which matches values that start with the
            ' text; suffixMatch adds the leading one.
            If prefixMatch Then
                value = value & "%"
            End If
            If suffixMatch Then
                value = "%" & value
            End If

            Return value

        End Function

#End Region


    End Class

End Namespace

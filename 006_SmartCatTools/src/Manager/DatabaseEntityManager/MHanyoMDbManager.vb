' Adds three M_HANYO_M queries to the generic base manager. Each builds its SQL with SqlBuilder
' bind parameters and registers them with MyDatabase before running it. ReadKeisyo returns partly
' filled entities for one HANYO_CODE. The other two select whole rows filtered by code and keys,
' optionally with a lock, and map them through MyCreateEntityList. Empty results differ by method:
' ReadKeisyo gives an empty list, while the other two give Nothing.
Option Explicit On


Imports SmartCatTools.DataAccess
Imports SmartCatTools.Entity.DatabaseEntity
Imports DravaLia.DataAccess

Namespace Manager.DatabaseEntityManager
''' <summary>
''' M_HANYO_M用DBアクセスクラス
''' </summary>
Public Class MHanyoMDbManager(Of entityType As {New, Intfs.DatabaseEntity.IMHanyoMDbEntity})

    Inherits SmartCatTools.Manager.DatabaseEntityManagerBase.MHanyoMDbManagerBase(Of entityType)

    Public Sub New(ByVal sInfo As SmartCatTools.MyApplication.SharedInformation)
        MyBase.New(sInfo)
    End Sub

    Public Sub New(ByVal sInfo As SmartCatTools.MyApplication.SharedInformation, ByVal db As MyDataBaseManager)
        MyBase.New(sInfo, db)
    End Sub


    ''' <summary>
    ''' M_Hanyo_Mを検索（繰り返し区分あり）
    ''' </summary>
    ''' <returns>エンティティリスト</returns>
    '繰り返し区分が設定されている項目を取得
    Public Function ReadKeisyo(ByVal hanyoCode As String) As List(Of entityType)

        Dim sql As New SqlBuilder
        Dim resultList As New List(Of entityType)

        'SQL
        With sql
            .Clear()

            .AddSqlLine("SELECT")
            .AddSqlLine("    NAIYO1_CHAR")
            .AddSqlLine("From")
            .AddSqlLine("    M_HANYO_M")
            .AddSqlLine("WHERE")
            ' Only HANYO_CODE filters the rows, so every row of that code is returned in whatever
            ' order the database yields.
            .AddSqlBind("    HANYO_CODE = ", ":P_HANYO_CODE", hanyoCode)

        End With

        MyDatabase.AddBindInfo(sql)
        Using dr As AbstractDataReader = MyDatabase.ExecuteReader(sql.ToSql)

            While dr.Read

                ' Only NAIYO1_CHAR is read, so every other property keeps whatever a new
                ' entityType holds; no matches give an empty list, never Nothing.
                Dim entity As entityType = New entityType
                entity.Naiyo1Char = dr.ItemStr("NAIYO1_CHAR")

                resultList.Add(entity)

            End While
        End Using

        Return resultList

    End Function
    ''' <summary>
    ''' エンティティキー指定仕様書取得
    ''' </summary>
    ''' <param name="HanyoCode">汎用コード</param>
    ''' <param name="Key1">キー１</param>
    ''' <param name="Key2">キー２</param>
    ''' <param name="Key3">キー３</param>
    ''' <param name="isLock">True:排他有り False:排他無し</param>
    Public Function ReadEntitykeySpecification(ByVal HanyoCode As String, ByVal Key1 As String, ByVal Key2 As String, ByVal Key3 As String, ByVal isLock As Boolean) As entityType

        Dim sql As New SqlBuilder

        With sql
            .Clear()
            .AddSqlLine("SELECT")
            .AddSqlLine("    *")
            .AddSqlLine("FROM")
            .AddSqlLine("    M_HANYO_M")

            .AddSqlBind("WHERE HANYO_CODE = ", ":P_HANYO_CODE", HanyoCode)
            .AddSqlBind("AND   KEY1_CHAR = ", ":P_KEY1_CHAR", Key1)
            '（仮対応）パラメータにnullが紐づく場合の対応
            .AddSqlBind("AND   KEY2_CHAR = ", ":P_KEY2_CHAR", Key2, True)
            .AddSqlBind("AND   KEY3_CHAR = ", ":P_KEY3_CHAR", Key3, True)

            ' ロックの付加
            AppendLockSql(sql, isLock)

        End With

        MyDatabase.AddBindInfo(sql)

        ' Only the first row is returned even if several match, and no match gives Nothing; with
        ' isLock True, the clause from AppendLockSql applies to the query.
        Dim coll As List(Of entityType) = MyCreateEntityList(sql)
        If coll.Count = 0 Then
            Return Nothing
        End If

        Return coll.First

    End Function
    ''' <summary>
    ''' 営業区分から出荷業態マスタ取得
    ''' </summary>
    Public Function ReadEntitySyukaExpPattern(ByVal HanyoCode As String, ByVal Key1 As String, ByVal isLock As Boolean) As List(Of entityType)

        Dim sql As New SqlBuilder

        With sql
            .Clear()
            .AddSqlLine("SELECT")
            .AddSqlLine("    *")
            .AddSqlLine("FROM")
            .AddSqlLine("    M_HANYO_M")

            .AddSqlBind("WHERE HANYO_CODE = ", ":P_HANYO_CODE", HanyoCode)
            .AddSqlBind("AND   KEY1_CHAR = ", ":P_KEY1_CHAR", Key1)

            ' ロックの付加
            AppendLockSql(sql, isLock)

        End With

        MyDatabase.AddBindInfo(sql)

        Dim coll As List(Of entityType) = MyCreateEntityList(sql)
        ' Unlike ReadKeisyo, no rows gives Nothing instead of an empty list, so callers must check
        ' for Nothing before iterating.
        If coll.Count = 0 Then
            Return Nothing
        End If

        Return coll

    End Function

End Class
End Namespace

' Records changes to M_HANYO_M rows as rows in L_HANYO_M, and also numbers and purges those rows.
' Each public insert method picks an update-kind and data-state pair: add uses "0"/"1", update
' before uses "1"/"0", update after uses "1"/"1", and delete uses "2"/"0". Each then hands its
' list to the private InsertLHanyoM. That method copies every source field into a fresh
' LHanyoMDbEntity, stamps it with a value from the M_HANYO_M_UPD_SEQ database sequence and inserts
' the whole batch. GetNewMHanyoUpdSeq instead derives a number from the table's current maximum,
' and DeleteEntity_Past removes rows added up to the end of a given day.
Option Explicit On


Imports SmartCatTools.DataAccess
Imports SmartCatTools.Entity.DatabaseEntity
Imports DravaLia.DataAccess
Imports DravaLia.Utility

Namespace Manager.DatabaseEntityManager
''' <summary>
''' L_HANYO_M用DBクラス
''' </summary>
Public Class LHanyoMDbManager(Of entityType As {New, Intfs.DatabaseEntity.ILHanyoMDbEntity})

    Inherits SmartCatTools.Manager.DatabaseEntityManagerBase.LHanyoMDbManagerBase(Of entityType)

    '==============================================================================
    ' コンストラクタ
    '==============================================================================
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="sInfo">アプリケーションの共有情報クラスインスタンス</param>
    Public Sub New(ByVal sInfo As SmartCatTools.MyApplication.SharedInformation)
        ' Nothing is set up here; all database state for this manager comes from the base class.
        MyBase.New(sInfo)
    End Sub

    '==============================================================================
    ' コンストラクタ
    '==============================================================================
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="sInfo">アプリケーションの共有情報クラスインスタンス</param>
    ''' <param name="db">トランザクション管理のためDBクラス</param>
    Public Sub New(ByVal sInfo As SmartCatTools.MyApplication.SharedInformation, ByVal db As MyDataBaseManager)
        MyBase.New(sInfo, db)
    End Sub
    ''' <summary>
    ''' 新の移動データシーケンスの取得
    ''' </summary>
    ''' <returns>新の移動データシーケンス</returns>
    Public Function GetNewMHanyoUpdSeq() As Decimal

        Dim sql As New SqlBuilder

        sql.AddSqlLine("SELECT ")
        ' COALESCE turns the NULL that MAX gives on an empty table into 0, so the first number is
        ' 1; with a current maximum of 41 the result is 42.
        sql.AddSqlLine("     COALESCE(MAX(M_HANYO_M_UPD_SEQ), 0) + 1 AS NEW_M_HANYO_M_UPD_SEQ  ")
        sql.AddSqlLine("FROM ")
        sql.AddSqlLine("     L_HANYO_M  ")

        MyDatabase.AddBindInfo(sql)

        Using dr As AbstractDataReader = SharedInfo.MyDatabase.ExecuteReader(sql.ToSql)

            ' An aggregate query without GROUP BY returns one row even on an empty table, so this
            ' branch is only a fallback, and its value 1 matches what COALESCE yields for no rows.
            If dr.HasRows = False Then
                Return 1
            End If

            dr.Read()

            Return dr.ItemLng("NEW_M_HANYO_M_UPD_SEQ")

        End Using

    End Function
    ''' <summary>
    ''' 共通マスタの更新追加
    ''' </summary>
    ''' <param name="AfeterEntity">追加のエンティティ</param>
    ''' <returns>共通マスタの更新</returns>
    Public Function InsertLHanyomADD(ByVal AfeterEntity As List(Of MHanyoMDbEntity)) As Boolean

        ' The public insert methods each build their own manager from SharedInfo alone, not from
        ' this instance's database object, and route the work through it.
        Dim Lac As New LHanyoMDbManager(Of LHanyoMDbEntity)(SharedInfo)

        '追加
        If AfeterEntity.Count > 0 Then
            ' A new row is logged only as its after image, with kind "0" and state "1".
            Lac.InsertLHanyoM(AfeterEntity, "0", "1")
        End If

        Return True

    End Function
    ''' <summary>
    ''' 共通マスタの更新追加
    ''' </summary>
    ''' <param name="beforeEntity">更新前のエンティティ</param>
    ''' <param name="afterEntity">更新後のエンティティ</param>
    ''' <returns>追加更新</returns>
    Public Function InsertLHanyomUPD(beforeEntity As List(Of MHanyoMDbEntity), afterEntity As List(Of MHanyoMDbEntity)) As Boolean

        Dim Lac As New LHanyoMDbManager(Of LHanyoMDbEntity)(SharedInfo)

        ' 更新
        If beforeEntity.Count > 0 Then
            ' Before images go in as kind "1" with state "0" and after images as kind "1" with
            ' state "1", so one update yields a pair of rows told apart by the state value.
            Lac.InsertLHanyoM(beforeEntity, "1", "0")
        End If

        If afterEntity.Count > 0 Then
            Lac.InsertLHanyoM(afterEntity, "1", "1")
        End If

        ' The result is always True; no path returns False.
        Return True

    End Function
    ''' <summary>
    ''' 共通マスタの更新追加
    ''' </summary>
    ''' <param name="beforeEntity">更新前のエンティティ</param>
    ''' <param name="afterEntity">更新後のエンティティ</param>
    ''' <returns>追加更新</returns>
    Public Function InsertLHanyomUPDofEntity(beforeEntity As MHanyoMDbEntity, afterEntity As MHanyoMDbEntity) As Boolean

        Dim Lac As New LHanyoMDbManager(Of LHanyoMDbEntity)(SharedInfo)

        ' Single entities are wrapped in one-item lists so they can reuse InsertLHanyoM; a Nothing
        ' entity skips its insert below, so one side alone may be written.
        Dim beforeList As New List(Of MHanyoMDbEntity)
        beforeList.Add(beforeEntity)

        Dim afterList As New List(Of MHanyoMDbEntity)
        afterList.Add(afterEntity)

        ' 更新

        If beforeEntity IsNot Nothing Then
            Lac.InsertLHanyoM(beforeList, "1", "0")
        End If

        If afterEntity IsNot Nothing Then
            Lac.InsertLHanyoM(afterList, "1", "1")
        End If

        Return True

    End Function
    ''' <summary>
    ''' 共通マスタの更新追加
    ''' </summary>
    ''' <param name="beforeEntity">取消前のエンティティ</param>
    ''' <returns>共通マスタの更新</returns>
    Public Function InsertLHanyomDEL(ByVal beforeEntity As List(Of MHanyoMDbEntity)) As Boolean

        Dim Lac As New LHanyoMDbManager(Of LHanyoMDbEntity)(SharedInfo)

        '削除

        If beforeEntity.Count > 0 Then
            ' Deletes log only the before image, as kind "2" with state "0".
            Lac.InsertLHanyoM(beforeEntity, "2", "0")
        End If

        Return True

    End Function
    ''' <summary>
    ''' 移動エンティティを内部エンティティにコピー後、DB追加
    ''' </summary>
    ''' <param name="EntMHanyoList">移動エンティティ</param>
    ''' <param name="strMstUpdKbn">0:追加、1:更新、2:削除</param>
    ''' <returns>成否</returns>
    Private Function InsertLHanyoM(ByVal EntMHanyoList As List(Of MHanyoMDbEntity) _
                                 , ByVal strMstUpdKbn As String _
                                 , ByVal strMstDataStatKbn As String _
                                   ) As Boolean

        ' Rows are gathered into MDbEntity and written in one InsertEntityList call after the
        ' loop; the method returns True whenever it completes.
        Dim MDbAccessor As New LHanyoMDbManager(Of LHanyoMDbEntity)(SharedInfo)
        Dim MDbEntity As New List(Of LHanyoMDbEntity)

        ' A count of 0 skips the loop, and the empty list still reaches InsertEntityList.
        For i As Integer = 0 To EntMHanyoList.Count - 1

            Dim strDatabaseEntity As New LHanyoMDbEntity

            ' シーケンスの取得
            Dim seq As New Manager.SequenceManager.SequenceManager(SharedInfo)
            ' GetNextSequence creates M_HANYO_M_UPD_SEQ if it is missing and then takes nextval,
            ' so each row gets its own number. For example, a batch of three after nextval last
            ' returned 10 gets 11, 12 and 13 with the default increment.
            strDatabaseEntity.MHanyoMUpdSeq = seq.GetNextSequence("M_HANYO_M_UPD_SEQ")
            ' The string form is filled from the number just drawn by implicit conversion, so both
            ' views hold the same value.
            strDatabaseEntity.MHanyoMUpdSeqToString = strDatabaseEntity.MHanyoMUpdSeq
            strDatabaseEntity.MstUpdKbn = strMstUpdKbn
            strDatabaseEntity.MstDataStatKbn = strMstDataStatKbn

            ' From here on every field is copied one-to-one from the source entity. A field added
            ' to both entity types must also be added here, or it is left at its default in the
            ' logged row.
            strDatabaseEntity.AddDateTime = EntMHanyoList.Item(i).AddDateTime
            strDatabaseEntity.UpdDateTime = EntMHanyoList.Item(i).UpdDateTime
            strDatabaseEntity.HanyoCode = EntMHanyoList.Item(i).HanyoCode
            strDatabaseEntity.HanyoKey = EntMHanyoList.Item(i).HanyoKey
            strDatabaseEntity.HanyoKeyToString = EntMHanyoList.Item(i).HanyoKeyToString
            strDatabaseEntity.Key1Char = EntMHanyoList.Item(i).Key1Char
            strDatabaseEntity.Key2Char = EntMHanyoList.Item(i).Key2Char
            strDatabaseEntity.Key3Char = EntMHanyoList.Item(i).Key3Char
            strDatabaseEntity.Key1Number = EntMHanyoList.Item(i).Key1Number
            strDatabaseEntity.Key2Number = EntMHanyoList.Item(i).Key2Number
            strDatabaseEntity.Key3Number = EntMHanyoList.Item(i).Key3Number
            strDatabaseEntity.Key1NumberToString = EntMHanyoList.Item(i).Key1NumberToString
            strDatabaseEntity.Key2NumberToString = EntMHanyoList.Item(i).Key2NumberToString
            strDatabaseEntity.Key3NumberToString = EntMHanyoList.Item(i).Key3NumberToString
            strDatabaseEntity.Naiyo1Char = EntMHanyoList.Item(i).Naiyo1Char
            strDatabaseEntity.Naiyo2Char = EntMHanyoList.Item(i).Naiyo2Char
            strDatabaseEntity.Naiyo3Char = EntMHanyoList.Item(i).Naiyo3Char
            strDatabaseEntity.Naiyo4Char = EntMHanyoList.Item(i).Naiyo4Char
            strDatabaseEntity.Naiyo5Char = EntMHanyoList.Item(i).Naiyo5Char
            strDatabaseEntity.Naiyo1Number = EntMHanyoList.Item(i).Naiyo1Number
            strDatabaseEntity.Naiyo2Number = EntMHanyoList.Item(i).Naiyo2Number
            strDatabaseEntity.Naiyo3Number = EntMHanyoList.Item(i).Naiyo3Number
            strDatabaseEntity.Naiyo4Number = EntMHanyoList.Item(i).Naiyo4Number
            strDatabaseEntity.Naiyo5Number = EntMHanyoList.Item(i).Naiyo5Number
            strDatabaseEntity.Naiyo1NumberToString = EntMHanyoList.Item(i).Naiyo1NumberToString
            strDatabaseEntity.Naiyo2NumberToString = EntMHanyoList.Item(i).Naiyo2NumberToString
            strDatabaseEntity.Naiyo3NumberToString = EntMHanyoList.Item(i).Naiyo3NumberToString
            strDatabaseEntity.Naiyo4NumberToString = EntMHanyoList.Item(i).Naiyo4NumberToString
            strDatabaseEntity.Naiyo5NumberToString = EntMHanyoList.Item(i).Naiyo5NumberToString
            strDatabaseEntity.Naiyo1Float = EntMHanyoList.Item(i).Naiyo1Float
            strDatabaseEntity.Naiyo2Float = EntMHanyoList.Item(i).Naiyo2Float
            strDatabaseEntity.Naiyo3Float = EntMHanyoList.Item(i).Naiyo3Float
            strDatabaseEntity.Naiyo4Float = EntMHanyoList.Item(i).Naiyo4Float
            strDatabaseEntity.Naiyo5Float = EntMHanyoList.Item(i).Naiyo5Float
            strDatabaseEntity.Naiyo1FloatToString = EntMHanyoList.Item(i).Naiyo1FloatToString
            strDatabaseEntity.Naiyo2FloatToString = EntMHanyoList.Item(i).Naiyo2FloatToString
            strDatabaseEntity.Naiyo3FloatToString = EntMHanyoList.Item(i).Naiyo3FloatToString
            strDatabaseEntity.Naiyo4FloatToString = EntMHanyoList.Item(i).Naiyo4FloatToString
            strDatabaseEntity.Naiyo5FloatToString = EntMHanyoList.Item(i).Naiyo5FloatToString
            strDatabaseEntity.Naiyo1Kbn = EntMHanyoList.Item(i).Naiyo1Kbn
            strDatabaseEntity.Naiyo2Kbn = EntMHanyoList.Item(i).Naiyo2Kbn
            strDatabaseEntity.Naiyo3Kbn = EntMHanyoList.Item(i).Naiyo3Kbn
            strDatabaseEntity.Naiyo4Kbn = EntMHanyoList.Item(i).Naiyo4Kbn
            strDatabaseEntity.Naiyo5Kbn = EntMHanyoList.Item(i).Naiyo5Kbn

            MDbEntity.Add(strDatabaseEntity)
        Next

        MDbAccessor.InsertEntityList(MDbEntity)


        Return True

    End Function
    ''' <summary>
    ''' 指定年月日以前のデータを削除
    ''' </summary>
    ''' <returns>仮処理件数</returns>
    ''指定時刻以前を削除する。
    Public Function DeleteEntity_Past(ByVal BaseDate As String) As Integer
        Dim sql As New SqlBuilder
        ' The cut-off is the end of the given day: the date formatted by DateYmdF joined by a
        ' space with 235959 formatted by TimeHmsF, so rows added at any time on that day are
        ' included.
        Dim strBaseDateTime As String = SharedFormat.DateYmdF(BaseDate) & " " & SharedFormat.TimeHmsF("235959")

        With sql
            .Clear()

            .AddSqlLine("Delete From L_HANYO_M")
            ' The comparison is <=, so a row stamped exactly at the cut-off is deleted too; the
            ' value is passed as the bind parameter :P_ADD_DATE_TIME rather than spliced into the
            ' text.
            .AddSqlBind(" Where ADD_DATE_TIME    <= ", ":P_ADD_DATE_TIME", strBaseDateTime)

        End With
        MyDatabase.AddBindInfo(sql)
        ' The count returned is whatever ExecuteNonQuery reports for this DELETE.
        Return MyDatabase.ExecuteNonQuery(sql.ToSql)
    End Function

End Class
End Namespace

Option Explicit On
Option Strict On

Imports SmartCatTools.DataAccess
Imports SmartCatTools.Intfs.DatabaseEntity
Imports SmartCatTools.MyApplication
Imports DravaLia.DataAccess

Namespace Manager.DatabaseEntityManagerBase
''' <summary>
'''     汎用マスタ履歴テーブル(l_hanyo_m)の操作を行うクラスの基底クラスです.
''' </summary>
''' <typeparam name="entityType"> 汎用マスタ履歴テーブルのエンティティクラス </typeparam>
Public Class LHanyoMDbManagerBase(Of entityType As {New, ILHanyoMDbEntity}) _
    : Inherits DbEntityManagerBase(Of entityType)

    Public Sub New(ByVal sInfo As SharedInformation)
        Call MyBase.New(sInfo)
    End Sub

    Public Sub New(ByVal sInfo As SharedInformation, ByVal db As MyDataBaseManager)
        Call MyBase.New(sInfo, db)
    End Sub

    ''' <summary>
    '''     汎用マスタ履歴テーブルからデータを取得します.
    ''' </summary>
    ''' <returns> 汎用マスタ履歴テーブルのリスト（連番順） </returns>
    Overridable Function ReadAllEntity() As List(Of entityType)
        Dim sql As New SqlBuilder

        sql.Clear()
        sql.AddSqlLine("Select * From l_hanyo_m")
        sql.AddSqlLine(" Order By m_hanyo_m_upd_seq")
        Return MyCreateEntityList(sql)
    End Function

    Protected Overrides Sub ReadEntitySql(ByVal entity As Object _
                             , ByRef sql As SqlBuilder)
        Dim entityObj = CType(entity, ILHanyoMDbEntity)
        sql.AddSqlLine("Select * From l_hanyo_m")
        sql.AddSqlBind(" Where m_hanyo_m_upd_seq = ", ":P_m_hanyo_m_upd_seq", entityObj.MHanyoMUpdSeq)
    End Sub

    Protected Overrides Sub ReadEntityWrite(ByVal entity As Object _
                               , ByVal reader As AbstractDataReader)
        Dim entityObj = CType(entity, ILHanyoMDbEntity)
        entityObj.MHanyoMUpdSeq = reader.ItemDec("m_hanyo_m_upd_seq")
        entityObj.MHanyoMUpdSeqToString = reader.ItemStr("m_hanyo_m_upd_seq")
        entityObj.MstUpdKbn = reader.ItemStr("mst_upd_kbn")
        entityObj.MstDataStatKbn = reader.ItemStr("mst_data_stat_kbn")
        entityObj.AddDateTime = reader.ItemStr("add_date_time")
        entityObj.UpdDateTime = reader.ItemStr("upd_date_time")
        entityObj.HanyoCode = reader.ItemStr("hanyo_code")
        entityObj.HanyoKey = reader.ItemDec("hanyo_key")
        entityObj.HanyoKeyToString = reader.ItemStr("hanyo_key")
        entityObj.Key1Char = reader.ItemStr("key1_char")
        entityObj.Key2Char = reader.ItemStr("key2_char")
        entityObj.Key3Char = reader.ItemStr("key3_char")
        entityObj.Key1Number = reader.ItemDec("key1_number")
        entityObj.Key1NumberToString = reader.ItemStr("key1_number")
        entityObj.Key2Number = reader.ItemDec("key2_number")
        entityObj.Key2NumberToString = reader.ItemStr("key2_number")
        entityObj.Key3Number = reader.ItemDec("key3_number")
        entityObj.Key3NumberToString = reader.ItemStr("key3_number")
        entityObj.Naiyo1Char = reader.ItemStr("naiyo1_char")
        entityObj.Naiyo2Char = reader.ItemStr("naiyo2_char")
        entityObj.Naiyo3Char = reader.ItemStr("naiyo3_char")
        entityObj.Naiyo4Char = reader.ItemStr("naiyo4_char")
        entityObj.Naiyo5Char = reader.ItemStr("naiyo5_char")
        entityObj.Naiyo1Number = reader.ItemDecNull("naiyo1_number")
        entityObj.Naiyo1NumberToString = reader.ItemStr("naiyo1_number")
        entityObj.Naiyo2Number = reader.ItemDecNull("naiyo2_number")
        entityObj.Naiyo2NumberToString = reader.ItemStr("naiyo2_number")
        entityObj.Naiyo3Number = reader.ItemDecNull("naiyo3_number")
        entityObj.Naiyo3NumberToString = reader.ItemStr("naiyo3_number")
        entityObj.Naiyo4Number = reader.ItemDecNull("naiyo4_number")
        entityObj.Naiyo4NumberToString = reader.ItemStr("naiyo4_number")
        entityObj.Naiyo5Number = reader.ItemDecNull("naiyo5_number")
        entityObj.Naiyo5NumberToString = reader.ItemStr("naiyo5_number")
        entityObj.Naiyo1Float = reader.ItemDecNull("naiyo1_float")
        entityObj.Naiyo1FloatToString = reader.ItemStr("naiyo1_float")
        entityObj.Naiyo2Float = reader.ItemDecNull("naiyo2_float")
        entityObj.Naiyo2FloatToString = reader.ItemStr("naiyo2_float")
        entityObj.Naiyo3Float = reader.ItemDecNull("naiyo3_float")
        entityObj.Naiyo3FloatToString = reader.ItemStr("naiyo3_float")
        entityObj.Naiyo4Float = reader.ItemDecNull("naiyo4_float")
        entityObj.Naiyo4FloatToString = reader.ItemStr("naiyo4_float")
        entityObj.Naiyo5Float = reader.ItemDecNull("naiyo5_float")
        entityObj.Naiyo5FloatToString = reader.ItemStr("naiyo5_float")
        entityObj.Naiyo1Kbn = reader.ItemStr("naiyo1_kbn")
        entityObj.Naiyo2Kbn = reader.ItemStr("naiyo2_kbn")
        entityObj.Naiyo3Kbn = reader.ItemStr("naiyo3_kbn")
        entityObj.Naiyo4Kbn = reader.ItemStr("naiyo4_kbn")
        entityObj.Naiyo5Kbn = reader.ItemStr("naiyo5_kbn")
    End Sub

    Protected Overrides Function GetMyTableNmae() As String
        Return "l_hanyo_m"
    End Function
End Class
End Namespace

Option Explicit On
Option Strict On

Imports SmartCatTools.DataAccess
Imports SmartCatTools.Intfs.DatabaseEntity
Imports SmartCatTools.MyApplication
Imports DravaLia.DataAccess

Namespace Manager.DatabaseEntityManagerBase
''' <summary>
'''     汎用マスタ見出しテーブル(m_hanyo_h)の操作を行うクラスの基底クラスです.
''' </summary>
''' <typeparam name="entityType"> 汎用マスタ見出しテーブルのエンティティクラス </typeparam>
Public Class MHanyoHDbManagerBase(Of entityType As {New, IMHanyoHDbEntity}) _
    : Inherits DbEntityManagerBase(Of entityType)

    Public Sub New(ByVal sInfo As SharedInformation)
        Call MyBase.New(sInfo)
    End Sub

    Public Sub New(ByVal sInfo As SharedInformation, ByVal db As MyDataBaseManager)
        Call MyBase.New(sInfo, db)
    End Sub

    ''' <summary>
    '''     汎用マスタ見出しテーブルからデータを取得します.
    ''' </summary>
    ''' <returns> 汎用マスタ見出しテーブルのリスト </returns>
    Overridable Function ReadAllEntity() As List(Of entityType)
        Dim sql As New SqlBuilder

        sql.Clear()
        sql.AddSqlLine("Select * From m_hanyo_h")
        sql.AddSqlLine(" Order By hanyo_code")
        Return MyCreateEntityList(sql)
    End Function

    ''' <summary>
    '''     主キーを条件に指定して汎用マスタ見出しテーブルからデータ取得します.
    ''' </summary>
    ''' <param name="hanyoCode"> HANYO_CODE </param>
    ''' <param name="isLock"> 行ロックを行う場合は True </param>
    ''' <returns> エンティティ（ない場合は Nothing） </returns>
    Overridable Function ReadEntityKey(ByVal hanyoCode As String _
                                       , ByVal isLock As Boolean) As entityType
        Dim sql As New SqlBuilder

        sql.Clear()
        ReadEntitySql(New entityType With {.HanyoCode = hanyoCode}, sql)
        Call AppendLockSql(sql, isLock)
        Return MyCreateEntityList(sql).FirstOrDefault()
    End Function

    Protected Overrides Sub ReadEntitySql(ByVal entity As Object _
                             , ByRef sql As SqlBuilder)
        Dim entityObj = CType(entity, IMHanyoHDbEntity)
        sql.AddSqlLine("Select * From m_hanyo_h")
        sql.AddSqlBind(" Where hanyo_code = ", ":P_hanyo_code", entityObj.HanyoCode)
    End Sub

    Protected Overrides Sub ReadEntityWrite(ByVal entity As Object _
                               , ByVal reader As AbstractDataReader)
        Dim entityObj = CType(entity, IMHanyoHDbEntity)
        entityObj.HanyoCode = reader.ItemStr("hanyo_code")
        entityObj.AddDateTime = reader.ItemStr("add_date_time")
        entityObj.UpdDateTime = reader.ItemStr("upd_date_time")
        entityObj.HanyoName = reader.ItemStr("hanyo_name")
    End Sub

    Protected Overrides Function GetMyTableNmae() As String
        Return "m_hanyo_h"
    End Function
End Class
End Namespace

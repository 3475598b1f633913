' Holds a row number and a typed import entity for a per-row Excel read event, plus an IsReadEnd
' flag that, unlike the other two values, any handler may set.
Namespace IO

''' <summary>
''' Excelデータ読み込み時のイベント用パラメータ
''' </summary>
''' <remarks></remarks>
Public Class ExcelDataReadingEventArgs(Of readEntity)
    Inherits EventArgs

#Region " プロパティ定義 "

    ''' <summary>読込行番号</summary>
    Public Property ReadRowNo() As Integer
        Get
            Return Me._readRowNo
        End Get
        Protected Friend Set(ByVal value As Integer)
            Me._readRowNo = value
        End Set
    End Property
    ''' <summary>
    ''' Stays 0 until the raiser assigns the row.
    ''' </summary>
    Private _readRowNo As Integer = 0

    ''' <summary>インポート用エンティティ</summary>
    Public Property EntityForImport() As readEntity
        Get
            Return Me._entityForImport
        End Get
        Protected Friend Set(ByVal value As readEntity)
            Me._entityForImport = value
        End Set
    End Property
    ''' <summary>
    ''' Starts as Nothing, which for a value-type readEntity means that type's default value.
    ''' </summary>
    Private _entityForImport As readEntity = Nothing

    ''' <summary>読込終了フラグ</summary>
    Public Property IsReadEnd() As Boolean
        Get
            Return Me._isReadEnd
        End Get
        Set(ByVal value As Boolean)
            Me._isReadEnd = value
        End Set
    End Property
    Private _isReadEnd As Boolean = False

#End Region

End Class

End Namespace

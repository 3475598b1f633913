' Pairs a row number with that row's import and edit entities for an event after error checking.
' Unlike ReadDataEntityWroteEventArgs it has no skip flag, and every property can be set only
' within the assembly or by derived classes.
Namespace IO

''' <summary>
''' エラーチェック後のイベント
''' </summary>
''' <remarks></remarks>
Public Class ReadDataErrorCheckedEventArgs(Of readEntity)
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
    ''' <summary>
    ''' Both entities stay Nothing until the raiser assigns them.
    ''' </summary>
    Private _entityForEdit As readEntity = Nothing

#End Region

End Class

End Namespace

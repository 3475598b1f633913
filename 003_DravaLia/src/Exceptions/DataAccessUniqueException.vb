Imports DravaLia.DataAccess
Imports DravaLia.EnumType

Namespace Exceptions
    ''' <summary>
    ''' 一意制約違反のデータベースアクセス例外
    ''' </summary>
    Public Class DataAccessUniqueException
        Inherits DataAccessBaseException

        Public Sub New(message As String, sql As String, mode As DbExecuteMode,
                       bindInfo As List(Of SqlBindInfo), bindArrayInfo As Dictionary(Of String, SqlBindArrayInfo),
                       dbMessage As String)
            MyBase.New(message, sql, mode, bindInfo, bindArrayInfo, dbMessage)
        End Sub

    End Class
End Namespace

Imports DravaLia.DataAccess
Imports DravaLia.EnumType

Namespace Exceptions
    ''' <summary>
    ''' データベースアクセスの例外。実行した SQL とバインド値、データベースのメッセージを保持します。
    ''' </summary>
    Public Class DataAccessBaseException
        Inherits BaseException

        Private _sql As String
        Private _mode As DbExecuteMode
        Private _bindInfo As List(Of SqlBindInfo)
        Private _bindArrayInfo As Dictionary(Of String, SqlBindArrayInfo)
        Private _dbMessage As String

        Public Sub New(message As String, sql As String, mode As DbExecuteMode,
                       bindInfo As List(Of SqlBindInfo), bindArrayInfo As Dictionary(Of String, SqlBindArrayInfo),
                       dbMessage As String)
            MyBase.New(message, True)
            _sql = sql
            _mode = mode
            _bindInfo = bindInfo
            _bindArrayInfo = bindArrayInfo
            _dbMessage = dbMessage
        End Sub

        Public ReadOnly Property Sql As String
            Get
                Return _sql
            End Get
        End Property

        Public ReadOnly Property DbMessage As String
            Get
                Return _dbMessage
            End Get
        End Property

        ''' <summary>
        ''' SQL、バインド値、データベースのメッセージをログ出力用の文字列にします。
        ''' </summary>
        Public Function ExportSqlString() As String
            Dim sb As New System.Text.StringBuilder
            Utility.SharedSql.ConvertSqlCharacter(_sql, _mode, _bindInfo, _bindArrayInfo, Sub(line) sb.AppendLine(line))
            sb.Append("DBMessage: ").Append(_dbMessage)
            Return sb.ToString
        End Function

    End Class
End Namespace

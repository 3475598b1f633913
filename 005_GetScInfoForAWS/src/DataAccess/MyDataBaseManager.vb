' Extends the PostgreSQL database manager with a command timeout that can be restored, a
' no-decrypt flag and a logged open routine. The timeout in force when the object is built is kept
' as the default. Callers raise CommandTimeout for long statements, and ClearProperties puts the
' default back. MyOpen logs the connection string with any password masked, then opens, and on
' failure logs the base exception and rethrows.
Namespace DataAccess
    Public Class MyDataBaseManager
        Inherits DraroVio.DataBaseManagerPostgres
        ''' <summary>
        ''' デフォルトコマンドタイムアウト値保持
        ''' </summary>
        Private _commandTimeoutDefault As Integer = MyBase.CommandTimeout
        ''' <summary>
        ''' The default starts as the base timeout read when the instance is constructed; a value
        ''' set here becomes what ClearProperties restores.
        ''' </summary>
        Public Property CommandTimeoutDefault() As Integer

            Get
                Return _commandTimeoutDefault
            End Get

            Set(ByVal value As Integer)
                _commandTimeoutDefault = value
            End Set

        End Property
        ''' <summary>
        ''' CommandTimeoutを退避する
        ''' </summary>
        Public Overrides Property CommandTimeout() As Integer
            Get
                Return MyBase.CommandTimeout
            End Get

            Set(ByVal value As Integer)
                MyBase.CommandTimeout = value
            End Set

        End Property
        ''' <summary>
        ''' 継承　オーバーライド
        ''' </summary>
        Public Overrides Sub ClearProperties()
            ' Only the timeout is reset here; for example, after GatherSchemaStats sets 3600, this
            ' puts the stored default back.
            MyBase.CommandTimeout = CommandTimeoutDefault
        End Sub

        Private _noDecrypt As Boolean = False
        ''' <summary>
        ''' 復号しない
        ''' </summary>
        Public Property NoDecrypt() As Boolean

            Get
                Return _noDecrypt
            End Get

            Set(ByVal value As Boolean)
                _noDecrypt = value
            End Set

        End Property
        ''' <summary>
        ''' 接続文字列を使用する
        ''' </summary>
        Public ReadOnly Property UseConnectText() As Boolean
            Get
                ' Always False; there is no setter.
                Return False
            End Get
        End Property
        ''' <summary>
        ''' データベース接続用関数
        ''' </summary>
        ''' <param name="sharedInfo"></param>
        ''' <returns></returns>
        Public Function MyOpen(ByVal sharedInfo As MyApplication.SharedInformation) As Boolean
            Try

                ' Masks, case-insensitively, the value after password or pwd up to the next
                ' semicolon: Host=h;Password=abc;Port=5432 is logged as
                ' Host=h;Password=****;Port=5432. A Nothing connection string is logged as empty.
                LorvaNex.LogWriterUtility.LogInfo("接続情報: " & System.Text.RegularExpressions.Regex.Replace(If(Me.ConnectionString, ""), "(?i)(password|pwd)\s*=[^;]*", "$1=****"))
                Me.Open()

            Catch ex As Exception
                ' The failure is logged as a warning and rethrown unchanged, so the method returns
                ' True or throws, never False.
                Dim infoList As Hashtable = LorvaNex.LogWriterUtility.LogAdd("エラー情報", Utility.LogMessageUtility.GetBaseExceptionInfo(ex, ""), Nothing)
                LorvaNex.LogWriterUtility.LogWarn("DB接続処理で失敗しました。", infoList)
                Throw
            End Try
            Return True
        End Function
    End Class

End Namespace

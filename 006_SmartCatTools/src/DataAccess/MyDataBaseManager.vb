' Extends the PostgreSQL database manager with a restorable command timeout and a connection
' routine driven by a connect2.txt file. MyOpen starts from built-in settings and replaces them
' from the first connect2.txt it finds. It copies the chosen values into the shared information
' object and then opens the connection. ClearProperties puts the timeout back to
' CommandTimeoutDefault.
Imports LorvaNex.LogWriterUtility
Imports System.IO
Imports System.Text
Imports DraroVio
Imports SmartCatTools.Utility

Namespace DataAccess
Public Class MyDataBaseManager
    Inherits DataBaseManagerPostgres

    ''' <summary>
    ''' Captured when the instance is built, after the base constructor has run, so it holds the
    ''' base class's own timeout unless CommandTimeoutDefault is set later.
    ''' </summary>
    Private _commandTimeoutDefault As Integer = MyBase.CommandTimeout

    Public Sub New()
        'コンストラクタ
    End Sub

    Public Property CommandTimeoutDefault() As Integer
        Get
            Return _commandTimeoutDefault
        End Get
        Set(ByVal value As Integer)
            _commandTimeoutDefault = value
        End Set
    End Property

    ''' <summary>
    ''' コマンドタイムアウト時間を設定します。
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public Overrides Property CommandTimeout() As Integer
        Get
            Return MyBase.CommandTimeout
        End Get
        Set(ByVal value As Integer)
            MyBase.CommandTimeout = value
        End Set
    End Property

    ''' <summary>
    ''' データベースコマンドの設定内容をクリアします（各値をシステム既定値に戻します）。
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub ClearProperties()
        MyBase.CommandTimeout = Me.CommandTimeoutDefault
    End Sub

    ''' <summary>
    ''' データベースに接続する
    ''' </summary>
    ''' <param name="_oracleUserName_Df">ログインユーザー</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MyOpen(ByVal sharedInfo As MyApplication.SharedInformation,
                           Optional ByRef _oracleUserName_Df As String = "") As Boolean

        Try
            Dim filePath As String = ""
            Dim filePath_SC As String = ""
            filePath = sharedInfo.PathScUserSetting & "\connect2.txt"
            filePath_SC = sharedInfo.PathScAplication & "\connect2.txt"
            Dim connectionString As String = "Server=127.0.0.1;Port=59626;Database=scmain;Encoding=UTF-8;User Id=scmain;Password=<DB_PASSWORD>;ApplicationName=ScVersionUpForAWS;"
            sharedInfo.DbUserName = "scmain"
            sharedInfo.DbPassWord = "<DB_PASSWORD>"
            sharedInfo.DbAddress = "127.0.0.1"
            sharedInfo.DbPort = "59626"
            sharedInfo.DbApplicationName = "ScVersionUpForAWS"
            sharedInfo.DbName = "scmain"
            Dim fileExists As Boolean = False
            ' The user setting folder wins. The application folder is read only when the first
            ' file is absent, and with neither file the built-in settings stay.
            If File.Exists(filePath) = True Then
                fileExists = True
            ElseIf File.Exists(filePath_SC) = True Then
                fileExists = True
                filePath = filePath_SC
            End If
            If fileExists = True Then
                Using sr As New StreamReader(filePath, System.Text.Encoding.GetEncoding("Shift-JIS"))
                    connectionString = ""
                    ' Line one holds key=value pairs separated by semicolons. The loop stops one
                    ' short of the end to drop the piece after the final semicolon, so
                    ' "Server=x;Port=y;" yields two pairs. Only the Password value is decrypted
                    ' before being copied.
                    Dim row() As String = sr.ReadLine().Split(";"c)
                    For i = 0 To row.Length - 2
                        Dim rowparam() As String = row(i).Split("="c)
                        connectionString &= rowparam(0) & "="
                        If rowparam(0) = "Password" Then
                            'パスワードは複合
                            connectionString &= TripleDes.DecryptString(rowparam(1), Nothing, Nothing) & ";"
                        Else
                            connectionString &= rowparam(1) & ";"
                        End If
                    Next
                    connectionString &= "ApplicationName=ScVersionUpForAWS;"
                    ' Line two holds pipe-separated fields in fixed order: user, encrypted
                    ' password, database name, address, port. Fewer than five fields throws
                    ' IndexOutOfRangeException, and a missing line makes ReadLine return Nothing
                    ' so Split throws.
                    Dim rowinfo() As String = sr.ReadLine().Split("|"c)
                    sharedInfo.DbUserName = rowinfo(0)
                    sharedInfo.DbPassWord = TripleDes.DecryptString(rowinfo(1), Nothing, Nothing)
                    sharedInfo.DbName = rowinfo(2)
                    sharedInfo.DbAddress = rowinfo(3)
                    sharedInfo.DbPort = rowinfo(4)
                End Using
            End If
            MyBase.ConnectionString = connectionString
            MyBase.Open()

        Catch ex As Exception
            ' Any failure, including a malformed file or a refused connection, is logged as a
            ' warning and rethrown, so the method never returns False.
            Dim additionalInfo As Hashtable = LogAdd("エラー情報", LogMessageUtility.GetBaseExceptionInfo(ex, ""), Nothing)
            LogWarn("DB接続処理で失敗しました。", additionalInfo)
            Throw
        End Try

        Return True 'メソッド接続成功
    End Function
End Class
End Namespace

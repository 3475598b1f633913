Imports System.Collections.Generic
Imports System.IO
Imports System.Data
Imports DravaLia.Consts
Imports DravaLia.Exceptions
Imports DravaLia.EnumType
Imports DravaLia.Utility
Imports System.Text

Namespace DataAccess
    ''' <summary>
    ''' Base class for concrete database managers. The public methods keep the open flag,
    ''' transaction flag and bind state. The On* members do the work against the actual connection.
    ''' </summary>
    Public MustInherit Class AbstractDataBaseManager
        Implements IDisposable

#Region " Constructor, Destructor "
        Public Sub New()
            Init()
        End Sub

        ''' <summary>
        ''' Shared by the constructor and Open, so reopening also forgets any transaction flag and
        ''' any pending bind values.
        ''' </summary>
        Private Sub Init()
            _isOpen = False
            _isTransaction = False
            _bindInfo = New List(Of SqlBindInfo)
            _bindArrayInfo = New Dictionary(Of String, SqlBindArrayInfo)
        End Sub
#End Region

#Region " メンバー変数定義 "
        Private _isOpen As Boolean
        Private _isTransaction As Boolean
        Private _bindInfo As List(Of SqlBindInfo)
        Private _bindArrayInfo As Dictionary(Of String, SqlBindArrayInfo)

        ''' <summary>
        ''' None by default, so no timing or logging happens until a mode is set.
        ''' </summary>
        Private _sqlLogExportMode As SqlLogExportModeList = SqlLogExportModeList.None
        Private _sqlLogFilePath As String = Nothing
        Private _sqlLogFileName As String = Nothing
#End Region

#Region " プロパティ定義 "
        Public ReadOnly Property IsTransaction As Boolean
            Get
                Return _isTransaction
            End Get
        End Property

        Public Property SqlLogExportMode As SqlLogExportModeList
            Get
                Return _sqlLogExportMode
            End Get
            Set(value As SqlLogExportModeList)
                _sqlLogExportMode = value
            End Set
        End Property

        Public Property SqlLogFilePath As String
            Get
                Return _sqlLogFilePath.TrimEnd("\"c)
            End Get
            Set(value As String)
                _sqlLogFilePath = value
            End Set
        End Property

        Public Property SqlLogFileName As String
            Get
                Return _sqlLogFileName
            End Get
            Set(value As String)
                _sqlLogFileName = value
            End Set
        End Property

        Public ReadOnly Property SqlLogFileFullPath As String
            Get
                ' Trailing backslashes are trimmed from the folder first. For example, "logs\" and
                ' "sql.log" give "logs\sql.log".
                Return String.Format("{0}\{1}", Me.SqlLogFilePath, Me.SqlLogFileName)
            End Get
        End Property

        ''' <summary>
        ''' Single-value binds. AddBindInfo replaces them wholesale, and they are reset to an empty list
        ''' after every Execute call.
        ''' </summary>
        Protected Property BindInfo As List(Of SqlBindInfo)
            Get
                Return _bindInfo
            End Get
            Set(value As List(Of SqlBindInfo))
                _bindInfo = value
            End Set
        End Property

        ''' <summary>
        ''' Array binds keyed by parameter name. The dictionary is recreated empty after every
        ''' Execute call.
        ''' </summary>
        Protected Property BindArrayInfo As Dictionary(Of String, SqlBindArrayInfo)
            Get
                Return _bindArrayInfo
            End Get
            Set(value As Dictionary(Of String, SqlBindArrayInfo))
                _bindArrayInfo = value
            End Set
        End Property
#End Region

#Region " インスタンスメソッド定義 "

#Region " トランザクション制御系 "
        ''' <summary>
        ''' トランザクションの開始を行います。
        ''' </summary>
        ''' <remarks>
        ''' 既にトランザクションが開始済みの場合は ROLLBACK 処理を行います。
        ''' </remarks>
        Public Sub BeginTransaction()
            Me.BeginTransaction(False)
        End Sub

        ''' <summary>
        ''' トランザクションの開始を行います。
        ''' </summary>
        ''' <remarks>
        ''' 既にトランザクションが開始済みの場合は ROLLBACK 処理を行います。
        ''' </remarks>
        Public Sub BeginTransactionForce()
            Me.BeginTransaction(True)
        End Sub

        ''' <summary>
        ''' トランザクションの開始を行います。
        ''' </summary>
        ''' <param name=" isForce "> トランザクション制御のリミッター値(現状は FALSE 指定は動作保留となります) </param>
        ''' <remarks>
        ''' 既にトランザクションが開始済みの場合は ROLLBACK 処理を行います。
        ''' </remarks>
        Protected Sub BeginTransaction(ByVal isForce As Boolean)
            ' An open transaction is rolled back, not committed, before a new one starts.
            If Me.IsTransaction Then
                Me.Rollback()
            End If

            OnBeginTransaction()

            ' Set only after OnBeginTransaction returns, so a failure there leaves the flag False.
            _isTransaction = True
        End Sub

        ''' <summary>
        ''' セーブポイントを設定します。
        ''' </summary>
        ''' <remarks>
        ''' トランザクション未開始時は自動的にトランザクション開始処理を行います。
        ''' </remarks>
        Public Sub Save(ByVal savepointName As String)
            Me.Save(False, savepointName)
        End Sub

        ''' <summary>
        ''' セーブポイントを設定します。
        ''' </summary>
        ''' <remarks>
        ''' トランザクション未開始時は自動的にトランザクション開始処理を行います。
        ''' </remarks>
        Public Sub SaveForce(ByVal savepointName As String)
            Me.Save(True, savepointName)
        End Sub

        ''' <summary>
        ''' セーブポイントを設定します。
        ''' </summary>
        ''' <param name=" isForce "> トランザクション制御のリミッター値(現状は FALSE 指定は動作保留となります) </param>
        ''' <remarks>
        ''' トランザクション未開始時は自動的にトランザクション開始処理を行います。
        ''' </remarks>
        Protected Sub Save(ByVal isForce As Boolean, ByVal savepointName As String)
            ' Goes through the public BeginTransaction, so the savepoint is always set inside an
            ' open transaction.
            If Not Me.IsTransaction Then
                Me.BeginTransaction()
            End If

            OnSave(savepointName)
        End Sub

        ''' <summary>
        ''' ロールバックを行います。
        ''' </summary>
        ''' <remarks>
        ''' トランザクション未開始時は処理スルーされます。
        ''' </remarks>
        Public Sub Rollback()
            Me.Rollback(False, Nothing)
        End Sub

        ''' <summary>
        ''' ロールバックを行います。
        ''' </summary>
        ''' <remarks>
        ''' トランザクション未開始時は処理スルーされます。
        ''' </remarks>
        Public Sub RollbackForce()
            Me.Rollback(True, Nothing)
        End Sub

        ''' <summary>
        ''' ロールバックを行います。
        ''' </summary>
        ''' <remarks>
        ''' トランザクション未開始時は処理スルーされます。
        ''' </remarks>
        Public Sub Rollback(ByVal savepointName As String)
            Me.Rollback(False, savepointName)
        End Sub

        ''' <summary>
        ''' ロールバックを行います。
        ''' </summary>
        ''' <remarks>
        ''' トランザクション未開始時は処理スルーされます。
        ''' </remarks>
        Public Sub RollbackForce(ByVal savepointName As String)
            Me.Rollback(True, savepointName)
        End Sub

        ''' <summary>
        ''' ロールバックを行います。
        ''' </summary>
        ''' <param name=" isForce "> トランザクション制御のリミッター値(現状は FALSE 指定は動作保留となります) </param>
        ''' <remarks>
        ''' トランザクション未開始時は処理スルーされます。
        ''' </remarks>
        Protected Sub Rollback(ByVal isForce As Boolean, ByVal savepointName As String)
            If Me.IsTransaction Then
                ' Nothing means a full rollback that ends the transaction. A name rolls back to
                ' that savepoint and keeps the transaction open.
                If savepointName Is Nothing Then
                    OnRollback()
                    _isTransaction = False
                Else
                    OnRollback(savepointName)
                End If
            End If
        End Sub

        ''' <summary>
        ''' コミットを行います。
        ''' </summary>
        ''' <remarks>
        ''' トランザクション未開始時は処理スルーされます。
        ''' </remarks>
        Public Sub Commit()
            Me.Commit(False)
        End Sub

        ''' <summary>
        ''' コミットを行います。
        ''' </summary>
        ''' <remarks>
        ''' トランザクション未開始時は処理スルーされます。
        ''' </remarks>
        Public Sub CommitForce()
            Me.Commit(True)
        End Sub

        ''' <summary>
        ''' コミットを行います。
        ''' </summary>
        ''' <param name=" isForce "> トランザクション制御のリミッター値(現状は FALSE 指定は動作保留となります) </param>
        ''' <remarks>
        ''' トランザクション未開始時は処理スルーされます。
        ''' </remarks>
        Protected Sub Commit(ByVal isForce As Boolean)
            ' Outside a transaction nothing happens, so a second Commit call does nothing.
            If IsTransaction Then
                OnCommit()
                ' Cleared only after OnCommit returns. If OnCommit throws, the flag stays True and
                ' a later Rollback still reaches OnRollback.
                _isTransaction = False
            End If
        End Sub
#End Region

        ''' <summary>
        ''' DB への接続を行います。
        ''' </summary>
        Public Overridable Sub Open()
            ' Init clears _isTransaction before connecting, so a transaction flag from an earlier
            ' connection is dropped rather than rolled back.
            Init()
            OnOpen()

            _isOpen = True
        End Sub

        ''' <summary>
        ''' DB への接続を廃棄（解除）します。
        ''' </summary>
        Public Overridable Sub Close()
            OnClose()

            _isOpen = False
        End Sub

        ''' <summary>
        ''' ExecuteReader, ExecuteNonQuery 実行時の条件句の再設定を解除します。
        ''' </summary>
        ''' <remarks>
        ''' <list type="bullet">
        ''' <item>・バインド変数 情報 再設定解除。</item>
        ''' <item>・データリーダー情報 再設定解除。</item>
        ''' </list>
        ''' </remarks>
        Public Overridable Sub ExcuteClear()
            ' Called from the Finally of each Execute method, so bind values never carry over to
            ' the next statement, even after an exception.
            _bindInfo = New List(Of SqlBindInfo)
            _bindArrayInfo = New Dictionary(Of String, SqlBindArrayInfo)
        End Sub

        ''' <summary>
        ''' 指定された SQL の実行（ SELECT 文向け ）を行います。実行モードは MODE_SINGLE_SQL です。
        ''' </summary>
        ''' <param name="sql"> 実行する SQL を入力します。 </param>
        Public Overridable Function ExecuteReader(ByVal sql As String) As AbstractDataReader
            Return ExecuteReader(sql, EnumType.DbExecuteMode.MODE_SINGLE_SQL)
        End Function

        ''' <summary>
        ''' 指定された SQL の実行（ SELECT 文向け ）を行います。
        ''' </summary>
        ''' <param name="sql"> 実行する SQL を入力します。 </param>
        ''' <param name="mode"> SQL の実行モードを指定します。 </param>
        Public Overridable Function ExecuteReader(ByVal sql As String, ByVal mode As EnumType.DbExecuteMode) As AbstractDataReader
            Try
                ' Leaving the Using block writes the log before Finally clears the binds, so the
                ' log still sees this statement's bind values.
                Using New AbstractDataBaseManager.SqlLogExportManager(Me, sql, mode)
                    Return OnExecuteReader(sql, mode)
                End Using
            Finally
                Me.ExcuteClear()
            End Try
        End Function

        ''' <summary>
        ''' 指定された SQL の実行（ SELECT FOR UPDATE 文向け ）を行います。
        ''' </summary>
        ''' <param name="sql"> 実行する SQL を入力します。 </param>
        ''' <param name="mode"> SQL の実行モードを指定します。 </param>
        Public Overridable Function ExecuteLockReader(ByVal sql As String, ByVal mode As EnumType.DbExecuteMode, ByRef reader As AbstractDataReader) As Boolean
            Try
                Using New AbstractDataBaseManager.SqlLogExportManager(Me, sql, mode)
                    ' reader is ByRef so the implementation can hand back the result set together
                    ' with the success flag.
                    Return OnExecuteLockReader(sql, mode, reader)
                End Using
            Finally
                Me.ExcuteClear()
            End Try
        End Function

        ''' <summary>
        ''' 指定された SQL の実行（ INSERT, UPDATE, DELETE 文向け ）を行います。実行モードは MODE_SINGLE_SQL です。
        ''' </summary>
        ''' <param name="sql"> 実行する SQL を入力します。 </param>
        Public Overridable Function ExecuteNonQuery(ByVal sql As String) As Integer
            Return ExecuteNonQuery(sql, EnumType.DbExecuteMode.MODE_SINGLE_SQL)
        End Function

        ''' <summary>
        ''' 指定された SQL の実行（ INSERT, UPDATE, DELETE 文向け ）を行います。
        ''' </summary>
        ''' <param name="sql"> 実行する SQL を入力します。 </param>
        ''' <param name="mode"> SQL の実行モードを指定します。 </param>
        Public Overridable Function ExecuteNonQuery(ByVal sql As String, ByVal mode As EnumType.DbExecuteMode) As Integer
            Try
                Using New AbstractDataBaseManager.SqlLogExportManager(Me, sql, mode)
                    Return OnExecuteNonQuery(sql, mode)
                End Using
            Finally
                Me.ExcuteClear()
            End Try
        End Function

        ''' <summary>
        ''' 指定された SQL の実行（ SELECT FOR UPDATE 文向け ）を行います。
        ''' </summary>
        ''' <param name="sql"> 実行する SQL を入力します。 </param>
        ''' <param name="mode"> SQL の実行モードを指定します。 </param>
        Public Overridable Function ExecuteLockNonQuery(ByVal sql As String, ByVal mode As EnumType.DbExecuteMode) As Boolean
            Try
                Using New AbstractDataBaseManager.SqlLogExportManager(Me, sql, mode)
                    Return OnExecuteLockNonQuery(sql, mode)
                End Using
            Finally
                Me.ExcuteClear()
            End Try
        End Function

        ''' <summary>
        ''' オブジェクトの廃棄処理を行います（Dispose と同じ）。
        ''' </summary>
        Public Sub Disposable()
            Dispose()
        End Sub

        ''' <summary>
        ''' オブジェクトの廃棄処理を行います。
        ''' </summary>
        Public Overridable Sub Dispose() Implements IDisposable.Dispose
            Try
                If _isOpen Then
                    Close()
                End If
            Catch ex As Exception
                ' 再オープン前なので 例外スルー
            End Try

            ' Runs even when Close throws. _bindArrayInfo is then set to Nothing, so array binds
            ' cannot be added after Dispose.
            Me.ExcuteClear()
            _bindArrayInfo = Nothing
            OnDisposable()
        End Sub

        ''' <summary>
        ''' バインド情報の紐付け設定を行います。
        ''' </summary>
        ''' <param name="sql"> 事前に SqlBuilder オブジェクトにバインド情報が設定されている必要があります。 </param>
        Public Overridable Sub AddBindInfo(ByVal sql As SqlBuilder)
            ' Keeps whatever list SqlBuilder.SqlBindInfoList returns. The reference is dropped
            ' after the next Execute call.
            Me.BindInfo = sql.SqlBindInfoList
        End Sub

        ''' <summary>
        ''' バインド情報の紐付け設定を行います。
        ''' </summary>
        ''' <param name="sqlInfo"> SqlBindInfo のコレクションリストオブジェクトを指定します。 </param>
        Public Overridable Sub AddBindInfo(ByVal sqlInfo As List(Of SqlBindInfo))
            Me.BindInfo = sqlInfo
        End Sub

        ''' <summary>
        ''' バインド変数の配列バインド情報を追加します。
        ''' </summary>
        ''' <param name="name"> バインド変数名 </param>
        ''' <param name="value"> バインド値 </param>
        Public Overridable Sub AddBindArrayInfo(ByVal name As String, ByVal value As Object)
            Try
                ' The first value for a name fixes the DbType from its runtime type; later values
                ' are appended without a type check. A Nothing first value fails at GetType and
                ' surfaces as BaseException.
                If Not _bindArrayInfo.ContainsKey(name) Then
                    AddBindArrayInfo(name, value, value.GetType)
                Else
                    _bindArrayInfo.Item(name).BindParamValue.Add(value)
                End If
            Catch ex As Exception
                Throw New BaseException(ex, True)
            End Try
        End Sub

        ''' <summary>
        ''' バインド変数の配列バインド情報を追加します。
        ''' </summary>
        ''' <param name="name"> バインド変数名 </param>
        ''' <param name="value"> バインド値 </param>
        ''' <param name="valType"> バインド変数の型情報 </param>
        Public Overridable Sub AddBindArrayInfo(ByVal name As String, ByVal value As Object, ByVal valType As Type)
            Try
                If Not _bindArrayInfo.ContainsKey(name) Then
                    ' バインド情報（系統情報）は未設定
                    Dim arrayInfo As New SqlBindArrayInfo
                    arrayInfo.BindParamName = name       ' Property  : バインド名設定

                    ' Only exact type matches are accepted. Char and Char() map to String, and
                    ' TimeSpan maps to Time. Any other type, including an enum, throws.
                    If valType Is GetType(System.String) Then
                        arrayInfo.BindDbType = DbType.String
                    ElseIf valType Is GetType(System.Int32) Then
                        arrayInfo.BindDbType = DbType.Int32
                    ElseIf valType Is GetType(System.Int64) Then
                        arrayInfo.BindDbType = DbType.Int64
                    ElseIf valType Is GetType(System.Double) Then
                        arrayInfo.BindDbType = DbType.Double
                    ElseIf valType Is GetType(System.Int16) Then
                        arrayInfo.BindDbType = DbType.Int16
                    ElseIf valType Is GetType(System.Decimal) Then
                        arrayInfo.BindDbType = DbType.Decimal
                    ElseIf valType Is GetType(System.Byte) Then
                        arrayInfo.BindDbType = DbType.Byte
                    ElseIf valType Is GetType(System.Byte()) Then
                        arrayInfo.BindDbType = DbType.Binary
                    ElseIf valType Is GetType(System.Char) Then
                        arrayInfo.BindDbType = DbType.String
                    ElseIf valType Is GetType(System.Char()) Then
                        arrayInfo.BindDbType = DbType.String
                    ElseIf valType Is GetType(System.DateTime) Then
                        arrayInfo.BindDbType = DbType.DateTime
                    ElseIf valType Is GetType(System.Single) Then
                        arrayInfo.BindDbType = DbType.Single
                    ElseIf valType Is GetType(System.TimeSpan) Then
                        arrayInfo.BindDbType = DbType.Time
                    Else
                        Throw New Exception("バインド変数に指定した型情報を正しく判断できません")
                    End If
                    ' The entry is added only after the type resolves, so an unknown type leaves
                    ' no half-built entry behind.
                    _bindArrayInfo.Add(name, arrayInfo)
                End If

                ' 配列バインド情報にデータを追加
                _bindArrayInfo.Item(name).BindParamValue.Add(value)

            Catch ex As Exception
                ' Any failure, such as an unknown type, is rethrown wrapped in BaseException.
                Throw New BaseException(ex, True)
            End Try
        End Sub
#End Region

#Region " 抽象メソッド定義 "

#Region " インスタンスメソッド定義 "

#Region " 接続系 "
        ''' <summary>
        ''' DB への接続処理の実装を行います。
        ''' </summary>
        Protected MustOverride Sub OnOpen()

        ''' <summary>
        ''' DB への切断処理の実装を行います。
        ''' </summary>
        Protected MustOverride Sub OnClose()
#End Region

#Region " トランザクション制御系 "

        ''' <summary>
        ''' トランザクション開始処理の実装を行います。
        ''' </summary>
        Protected MustOverride Sub OnBeginTransaction()

        ''' <summary>
        ''' セーブポイント設定処理の実装を行います。
        ''' </summary>
        ''' <param name=" savepointName "> セーブポイント名称 </param>
        Protected MustOverride Sub OnSave(ByVal savepointName As String)

        ''' <summary>
        ''' ロールバック処理の実装を行います。
        ''' </summary>
        Protected MustOverride Sub OnRollback()

        ''' <summary>
        ''' ロールバック処理の実装を行います。
        ''' </summary>
        ''' <param name=" savepointName "> セーブポイント名称 </param>
        Protected MustOverride Sub OnRollback(ByVal savepointName As String)

        ''' <summary>
        ''' コミット処理の実装を行います。
        ''' </summary>
        Protected MustOverride Sub OnCommit()
#End Region

#Region " SQL 実行系 "
        ''' <summary>
        ''' 指定された SQL の実行（ SELECT 文向け ）処理の実装を行います。
        ''' </summary>
        ''' <param name="sql"> 実行する SQL を入力します。 </param>
        ''' <param name="mode"> SQL の実行モードを指定します。 </param>
        Protected MustOverride Function OnExecuteReader(ByVal sql As String, ByVal mode As EnumType.DbExecuteMode) As AbstractDataReader

        ''' <summary>
        ''' 指定された SQL の実行（ SELECT FOR UPDATE 文向け ）処理の実装を行います。
        ''' </summary>
        ''' <param name="sql"> 実行する SQL を入力します。 </param>
        ''' <param name="mode"> SQL の実行モードを指定します。 </param>
        ''' <param name=" reader "> データ読み取り系統オブジェクト </param>
        ''' <returns> TRUE 時、処理成功 </returns>
        Protected MustOverride Function OnExecuteLockReader(ByVal sql As String, ByVal mode As EnumType.DbExecuteMode, ByRef reader As AbstractDataReader) As Boolean


        ''' <summary>
        ''' 指定された SQL の実行（ INSERT, UPDATE, DELETE 文向け ）処理の実装を行います。
        ''' </summary>
        ''' <param name="sql"> 実行する SQL を入力します。 </param>
        ''' <param name="mode"> SQL の実行モードを指定します。 </param>
        Protected MustOverride Function OnExecuteNonQuery(ByVal sql As String, ByVal mode As DbExecuteMode) As Integer

        ''' <summary>
        ''' 指定された SQL の実行（ SELECT FOR UPDATE 文向け ）処理の実装を行います。
        ''' </summary>
        ''' <param name="sql"> 実行する SQL を入力します。 </param>
        ''' <param name="mode"> SQL の実行モードを指定します。 </param>
        Protected MustOverride Function OnExecuteLockNonQuery(ByVal sql As String, ByVal mode As EnumType.DbExecuteMode) As Boolean

#End Region

        ''' <summary>
        ''' オブジェクトの廃棄処理の実装を行います。
        ''' </summary>
        Protected MustOverride Sub OnDisposable()
#End Region

#Region " システム日時取得 "
        ''' <summary>
        ''' 現在のシステム日時を yyyy/MM/dd hh:mm:ss 形式の文字列型に変換し取得します。
        ''' </summary>
        ''' <param name="isFormat"></param>
        Public MustOverride Function GetSysDateTime(ByVal isFormat As Boolean) As String

        ''' <summary>
        ''' 現在のシステム日付を yyyy/MM/dd 形式の文字列型に変換し取得します。
        ''' </summary>
        ''' <param name="isFormat"></param>
        Public MustOverride Function GetSysDate(ByVal isFormat As Boolean) As String

        ''' <summary>
        ''' 現在のシステム時刻を hh:mm:ss 形式の文字列型に変換し取得します。
        ''' </summary>
        ''' <param name="isFormat"></param>
        Public MustOverride Function GetSysTime(ByVal isFormat As Boolean) As String
#End Region

#End Region

#Region " SQLログ 出力処理 "
        ''' <summary>
        ''' 出力対象を列挙します。
        ''' </summary>
        Public Enum SqlLogExportModeList
            None = 0
            ImmediateWindow = 1
            FileAppend = 2
            SqlLogExportNone = None
            SqlLogExportCombine = FileAppend
        End Enum

        ''' <summary>
        ''' Created around each Execute call. When disposed, it writes the statement, its binds and
        ''' the elapsed seconds.
        ''' </summary>
        Protected Class SqlLogExportManager
            Implements IDisposable

            Private _sqlSw As Stopwatch
            Private _dbManager As AbstractDataBaseManager
            Private _sql As String
            Private _mode As DbExecuteMode

            Public Sub New(ByVal dbManager As AbstractDataBaseManager, ByVal sql As String, mode As DbExecuteMode)
                _dbManager = dbManager
                _sql = sql
                _mode = mode

                ' The Stopwatch exists only when logging is on. Dispose checks the mode before
                ' touching it.
                If _dbManager.SqlLogExportMode <> SqlLogExportModeList.None Then
                    _sqlSw = New Stopwatch()
                    _sqlSw.Start()
                End If
            End Sub

            Public Sub Dispose() Implements IDisposable.Dispose
                Dim sw As StreamWriter = Nothing

                Try
                    With _dbManager
                        If _dbManager.SqlLogExportMode = SqlLogExportModeList.None Then
                            Return
                        End If

                        _sqlSw.Stop()

                        Dim output As Action(Of String) = Nothing
                        Select Case .SqlLogExportMode
                            Case SqlLogExportModeList.ImmediateWindow
                                ' Trace.WriteLine goes to the registered trace listeners, which by
                                ' default include the debugger output.
                                output = AddressOf Trace.WriteLine

                            Case SqlLogExportModeList.FileAppend
                                ' Appends, creating the file if it is absent, encoded as
                                ' Shift_JIS.
                                sw = New StreamWriter(.SqlLogFileFullPath, True, Encoding.GetEncoding("shift_jis"))

                                output = AddressOf sw.WriteLine
                        End Select

                        output.Invoke("▼ ----------------------- START ----------------------- ▼")
                        output.Invoke("")
                        output.Invoke("ＳＱＬ実行開始日時：" + Format(Now.Subtract(_sqlSw.Elapsed), "yyyy/MM/dd HH:mm:ss"))
                        output.Invoke("")

                        ' Hands the statement, the mode and both bind collections to SharedSql
                        ' together with the same output delegate.
                        SharedSql.ConvertSqlCharacter(_sql, _mode, .BindInfo, .BindArrayInfo, output)
                        ' Converts milliseconds to seconds with digit grouping. For example, 1234
                        ' ms gives "1.234" and 1234567 ms gives "1,234.567".
                        output.Invoke(String.Format("ＳＱＬ実行時間：{0}秒", (_sqlSw.ElapsedMilliseconds / 1000R).ToString("#,##0.000")))

                        output.Invoke("")
                        output.Invoke("▲ ----------------------- E N D ----------------------- ▲")
                        output.Invoke("")
                    End With

                Finally
                    ' The writer is disposed even if a write fails, which releases the file
                    ' handle.
                    If sw IsNot Nothing Then
                        sw.Dispose()
                    End If

                    ' References are released, so one instance logs exactly one statement.
                    _sqlSw = Nothing
                    _dbManager = Nothing
                    _sql = Nothing
                End Try
            End Sub
        End Class
#End Region
    End Class
End Namespace

' Creates, drops, sets and reads PostgreSQL sequences by building plain SQL text and running it on
' the database manager this instance holds. That manager is either the one from the shared
' information or one passed in for a transaction. GetNextSequence, GetCurrentSequence and the
' two-argument SetValueSequence first call ExistsSequence, which looks the name up through
' pg_class and pg_namespace. When the sequence is missing, they create a nine-digit cycling one.
' Every statement here runs with DbExecuteMode.System.
Option Explicit On


Imports DravaLia.DataAccess
Imports DravaLia.EnumType

Namespace Manager.SequenceManager
''' <summary>
''' シーケンス関連の操作は本クラスで行う
''' </summary>
Public Class SequenceManager

    ''' <summary>共有情報クラスオブジェクト</summary>
    Private _sharedInfo As MyApplication.SharedInformation
    ''' <summary>DBアクセスクラスオブジェクト</summary>
    Private _myDatabase As DataAccess.MyDataBaseManager

    ''' <summary>
    ''' 画面操作情報クラスインスタンス取得
    ''' </summary>
    Public ReadOnly Property SharedInfo() As MyApplication.SharedInformation
        Get
            Return _sharedInfo
        End Get
    End Property
    ''' <summary>
    ''' DBアクセスクラスインスタンス取得
    ''' </summary>
    Public ReadOnly Property MyDatabase() As DataAccess.MyDataBaseManager
        Get
            Return _myDatabase
        End Get
    End Property

    ''' <summary>
    ''' オンライン機能コンストラクタ
    ''' </summary>
    ''' <param name="sInfo">アプリケーションの共有情報クラスインスタンス</param>
    Public Sub New(ByVal sInfo As MyApplication.SharedInformation)

        _sharedInfo = sInfo
        ' Without a separate manager, statements run on the shared information's database manager;
        ' the other constructor takes one for transaction use instead.
        _myDatabase = _sharedInfo.MyDatabase

    End Sub

    ''' <summary>
    ''' オンライン機能コンストラクタ（トランザクション用）
    ''' </summary>
    ''' <param name="sInfo">アプリケーションの共有情報クラスインスタンス</param>
    ''' <param name="db">トランザクション管理のためDBクラス</param>
    Public Sub New(ByVal sInfo As MyApplication.SharedInformation, ByVal db As DataAccess.MyDataBaseManager)

        _sharedInfo = sInfo
        _myDatabase = db

    End Sub

    ''' <summary>
    ''' シーケンスの生成
    ''' </summary>
    ''' <param name="seqName">生成するシーケンス名称</param>
    ''' <param name="keta">生成するシーケンスの最大値</param>
    Public Sub CreateSequence(ByVal seqName As String, ByVal keta As Integer)

        ' The maximum is keta nines, so keta 9 gives 999999999; ten nines exceed the Integer
        ' range, so keta above 9 makes CInt overflow. This form always creates a cycling sequence.
        CreateSequence(seqName, CInt(StrDup(keta, "9")), True)

    End Sub

    ''' <summary>
    ''' シーケンスの生成
    ''' </summary>
    ''' <param name="seqName">生成するシーケンス名称</param>
    ''' <param name="maxValue">生成するシーケンスの最大値</param>
    ''' <param name="cycle">循環するなら真、しないなら偽</param>
    ''' <param name="minValue">生成するシーケンスの最小値</param>
    ''' <param name="increment">生成するシーケンスの増分値</param>
    ''' <param name="start">生成するシーケンスの開始値</param>
    Public Sub CreateSequence(ByVal seqName As String, _
                              ByVal maxValue As Integer, _
                              ByVal cycle As Boolean, _
                               Optional ByVal minValue As Integer = 0, _
                               Optional ByVal increment As Integer = 0, _
                               Optional ByVal start As Integer = 0)
        Dim sql As New SqlBuilder

        ' The name is appended unquoted, so PostgreSQL folds it to lower case, which matches how
        ' ExistsSequence looks names up.
        sql.AddSqlLine("CREATE SEQUENCE " & seqName)

        ' Options of 0 or less are left out, so PostgreSQL's defaults apply: increment 1, minimum
        ' 1 and, for an ascending sequence, start at the minimum.
        If increment > 0 Then
            sql.AddSqlLine("INCREMENT " & increment)
        End If

        If minValue > 0 Then
            sql.AddSqlLine("MINVALUE " & minValue)
        End If

        sql.AddSqlLine("MAXVALUE " & maxValue)

        If start > 0 Then
            sql.AddSqlLine("START " & start)
        End If

        If cycle Then
            sql.AddSqlLine("CYCLE")
        Else
            sql.AddSqlLine("NO CYCLE")
        End If

        MyDatabase.ExecuteNonQuery(sql.ToSql, DbExecuteMode.System)

    End Sub

    ''' <summary>
    ''' シーケンスの削除
    ''' </summary>
    ''' <param name="seqName">削除するシーケンス名称</param>
    Public Sub DropSequence(ByVal seqName As String)
        Dim sql As New SqlBuilder
        sql.AddSqlLine("DROP SEQUENCE " & seqName)
        MyDatabase.ExecuteNonQuery(sql.ToSql, DbExecuteMode.System)
    End Sub

    ''' <summary>
    ''' シーケンスのセット
    ''' </summary>
    ''' <param name="seqName">設定対象のシーケンス名称</param>
    ''' <param name="value">設定するシーケンスの値</param>
    Public Sub SetValueSequence(ByVal seqName As String, ByVal value As Integer)

        If ExistsSequence(seqName) = False Then
            CreateSequence(seqName, 9)
        End If

        Dim sql As New SqlBuilder
        ' setval with isCalled False makes the next nextval return 1 itself. For other values,
        ' setval(value - 1, True) makes nextval return value when the increment is 1; for example,
        ' value 5 stores 4 and the next number drawn is 5.
        If value = 1 Then
            SetValueSequence(seqName, value, False)
        Else
            SetValueSequence(seqName, value - 1, True)
        End If

    End Sub

    ''' <summary>
    ''' シーケンスのセット
    ''' </summary>
    ''' <param name="seqName">設定対象のシーケンス名称</param>
    ''' <param name="value">設定するシーケンスの値</param>
    ''' <param name="isCalled">コールされたか？(True:された / False:されてない)</param>
    Public Sub SetValueSequence(ByVal seqName As String, ByVal value As Integer, ByVal isCalled As Boolean)

        Dim sql As New SqlBuilder
        ' VB renders the Boolean as True or False, which PostgreSQL accepts as boolean literals;
        ' single quotes in the name are doubled so it stays one string literal.
        sql.AddSqlLine("SELECT setval('" & seqName.Replace("'", "''") & "', " & value & ", " & isCalled & ")")
        MyDatabase.ExecuteNonQuery(sql.ToSql, DbExecuteMode.System)

    End Sub

    ''' <summary>
    ''' シーケンスの存在確認
    ''' </summary>
    ''' <param name="seqName">確認するシーケンス</param>
    ''' <returns>存在する場合真、存在しない場合偽</returns>
    Public Function ExistsSequence(ByVal seqName As String) As Boolean

        Dim sql As New SqlBuilder
        Dim nspname As String = "public"
        Dim relname As String = seqName
        ' A schema-qualified name such as sales.order_seq is split into schema and name. Without a
        ' dot the public schema is searched, and with more than one dot only the first two parts
        ' are used.
        Dim ary() As String = relname.Split("."c)

        If ary.Count > 1 Then
            nspname = ary(0)
            relname = ary(1)
        End If

        sql.AddSqlLine("SELECT")
        sql.AddSqlLine("    cls.*")
        sql.AddSqlLine("FROM")
        sql.AddSqlLine("    pg_class cls")
        sql.AddSqlLine("    INNER JOIN pg_namespace nsp ON")
        sql.AddSqlLine("    " & vbTab & "cls.relnamespace = nsp.oid")
        sql.AddSqlLine("WHERE")
        ' relkind 'S' limits the match to sequences, so a table or index of the same name is not
        ' counted.
        sql.AddSqlLine("    cls.relkind = 'S'")
        ' Both the sequence name and the schema name are lowercased, matching how PostgreSQL
        ' stores unquoted identifiers.
        sql.AddSqlLine("AND cls.relname = '" & relname.ToLower.Replace("'", "''") & "'")
        sql.AddSqlLine("AND nsp.nspname = '" & nspname.ToLower.Replace("'", "''") & "'")

        Using dr As AbstractDataReader = MyDatabase.ExecuteReader(sql.ToSql, DbExecuteMode.System)

            ' Any matching row means the sequence exists, and Using disposes the reader on either
            ' return path.
            If dr.HasRows Then
                Return True
            End If

        End Using

        Return False

    End Function

    ''' <summary>
    ''' シーケンスの採番
    ''' </summary>
    ''' <param name="seqName">採番するシーケンス</param>
    ''' <returns>取得できるシーケンス値（数字）</returns>
    Public Function GetNextSequence(ByVal seqName As String) As Integer

        If ExistsSequence(seqName) = False Then
            ' A missing sequence is created with nine digits and cycling, so after 999999999
            ' nextval wraps back to the minimum value.
            CreateSequence(seqName, 9)
        End If

        Dim seqValue As Integer

        Dim sql As New SqlBuilder
        sql.AddSqlLine("SELECT nextval('" & seqName.Replace("'", "''") & "') AS VAL")
        Using dr As AbstractDataReader = MyDatabase.ExecuteReader(sql.ToSql, DbExecuteMode.System)

            If dr.HasRows Then

                dr.Read()
                ' If no row comes back, seqValue stays 0, the Integer default.
                seqValue = dr.ItemInt("VAL")

            End If

        End Using

        Return seqValue

    End Function
    ''' <summary>
    ''' シーケンスの値取得
    ''' </summary>
    ''' <param name="seqName">採番するシーケンス</param>
    ''' <returns>取得できるシーケンス値（数字）</returns>
    Public Function GetCurrentSequence(ByVal seqName As String) As Integer

        If ExistsSequence(seqName) = False Then
            CreateSequence(seqName, 9)
        End If

        Dim seqValue As Integer

        Dim sql As New SqlBuilder
        ' PostgreSQL's currval fails unless nextval has been called for this sequence earlier in
        ' the same database session, so GetNextSequence must come first.
        sql.AddSqlLine("SELECT currval('" & seqName.Replace("'", "''") & "') AS VAL")
        Using dr As AbstractDataReader = MyDatabase.ExecuteReader(sql.ToSql, DbExecuteMode.System)

            If dr.HasRows Then

                dr.Read()
                seqValue = dr.ItemInt("VAL")

            End If

        End Using

        Return seqValue

    End Function

End Class
End Namespace

Namespace DataAccess
    ''' <summary>
    ''' SQL 文を行単位で組み立て、バインド変数の情報を集めます。
    ''' </summary>
    ''' <remarks>
    ''' Lines are joined with vbCrLf. AddSqlBind writes "text &amp; bindName" and records the value
    ''' under bindName, so the list can be handed to AbstractDataBaseManager.AddBindInfo.
    ''' </remarks>
    Public Class SqlBuilder

        Private _lines As New List(Of String)
        Private _sqlBindInfoList As New List(Of SqlBindInfo)

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>SQL とバインド情報をクリアします。</summary>
        Public Sub Clear()
            _lines.Clear()
            _sqlBindInfoList = New List(Of SqlBindInfo)
        End Sub

        ''' <summary>SQL を 1 行追加します。</summary>
        Public Sub AddSqlLine(ByVal text As String)
            _lines.Add(text)
        End Sub

        ''' <summary>SQL を先頭に 1 行挿入します。</summary>
        Public Sub AddSqlInst(ByVal text As String)
            _lines.Insert(0, text)
        End Sub

        ''' <summary>
        ''' バインド変数を含む行（text &amp; bindName）を追加し、値を登録します。
        ''' </summary>
        Public Sub AddSqlBind(ByVal text As String, ByVal bindName As String, ByVal value As Object)
            _lines.Add(text & bindName)
            _sqlBindInfoList.Add(New SqlBindInfo(bindName, value))
        End Sub

        ''' <summary>
        ''' バインド変数を含む行を追加します。
        ''' </summary>
        ''' <param name="isNullCondition">
        ''' True の場合、値が Nothing で text が "=" で終わる比較は "IS NULL" の条件になります（バインドしません）。
        ''' </param>
        Public Sub AddSqlBind(ByVal text As String, ByVal bindName As String, ByVal value As Object, ByVal isNullCondition As Boolean)
            Dim cond As String = text.TrimEnd()
            If isNullCondition AndAlso value Is Nothing AndAlso cond.EndsWith("=") Then
                _lines.Add(cond.Substring(0, cond.Length - 1).TrimEnd() & " IS NULL")
            Else
                AddSqlBind(text, bindName, value)
            End If
        End Sub

        ''' <summary>組み立てた SQL 文を返します。</summary>
        Public Function ToSql() As String
            Return String.Join(vbCrLf, _lines)
        End Function

        Public Overrides Function ToString() As String
            Return ToSql()
        End Function

        ''' <summary>登録されたバインド情報</summary>
        Public ReadOnly Property SqlBindInfoList As List(Of SqlBindInfo)
            Get
                Return _sqlBindInfoList
            End Get
        End Property

    End Class
End Namespace

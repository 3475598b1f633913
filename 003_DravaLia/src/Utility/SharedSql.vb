Imports DravaLia.DataAccess
Imports DravaLia.EnumType

Namespace Utility
    ''' <summary>
    ''' SQL の共有ユーティリティ
    ''' </summary>
    Public Class SharedSql

        ''' <summary>
        ''' SQL 文とバインド変数の値を 1 行ずつ output に書き出します（SQL ログ用）。
        ''' </summary>
        Public Shared Sub ConvertSqlCharacter(ByVal sql As String, ByVal mode As DbExecuteMode,
                                              ByVal bindInfo As List(Of SqlBindInfo),
                                              ByVal bindArrayInfo As Dictionary(Of String, SqlBindArrayInfo),
                                              ByVal output As Action(Of String))
            For Each line As String In If(sql, "").Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None)
                output.Invoke(line)
            Next
            Select Case mode
                Case DbExecuteMode.MODE_SINGLE_SQL
                    If bindInfo Is Nothing OrElse bindInfo.Count = 0 Then Exit Sub
                    output.Invoke("バインド変数：")
                    For Each info As SqlBindInfo In bindInfo
                        output.Invoke(String.Format("  {0} = {1}", info.BindParamName, ToSqlValue(info.BindParamValue)))
                    Next
                Case DbExecuteMode.MODE_BIND_ARRAY_SQL
                    If bindArrayInfo Is Nothing OrElse bindArrayInfo.Count = 0 Then Exit Sub
                    output.Invoke("バインド変数（配列）：")
                    For Each info As SqlBindArrayInfo In bindArrayInfo.Values
                        Dim values As New List(Of String)
                        If info.BindParamValue IsNot Nothing Then
                            For Each v As Object In info.BindParamValue
                                values.Add(ToSqlValue(v))
                            Next
                        End If
                        output.Invoke(String.Format("  {0} = ({1})", info.BindParamName, String.Join(", ", values)))
                    Next
            End Select
        End Sub

        Private Shared Function ToSqlValue(ByVal value As Object) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return "NULL"
            If TypeOf value Is String OrElse TypeOf value Is Date Then Return "'" & value.ToString().Replace("'", "''") & "'"
            Return value.ToString()
        End Function

    End Class
End Namespace

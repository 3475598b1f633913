Imports System.Reflection

Namespace Utility

    ''' <summary>
    ''' リフレクション関係の共有マスターユーティリティ
    ''' </summary>
    Public Class SharedReflection

#Region " パブリックメソッド "

        ''' <summary>
        ''' 指定のオブジェクトのプロパティ値を操作します。
        ''' </summary>
        ''' <param name="src">操作対象オブジェクト</param>
        ''' <param name="proName">操作プロパティ名</param>
        ''' <returns>取得後のプロパティ値が返却されます。</returns>
        Public Shared Function GetProperty(src As Object,
                                           proName As String) As Object

            ' 　プロパティ値取得
            Return GetProperty(src, proName, Nothing)

        End Function

        ''' <summary>
        ''' 指定のオブジェクトのプロパティ値を操作します。
        ''' </summary>
        ''' <param name="src">操作対象オブジェクト</param>
        ''' <param name="proName">操作プロパティ名</param>
        ''' <param name="index">操作タイミングのインデックス</param>
        ''' <returns>取得後のプロパティ値が返却されます。</returns>
        Public Shared Function GetProperty(src As Object,
                                           proName As String,
                                           index As Object()) As Object

            ' 　プロパティ値取得
            Return src.GetType().GetProperty(proName).GetValue(src, index)

        End Function

        ''' <summary>
        ''' 指定のオブジェクトのプロパティ値を操作します。
        ''' </summary>
        ''' <param name="src">操作対象オブジェクト</param>
        ''' <param name="proName">操作プロパティ名</param>
        ''' <param name="value">設定値</param>
        Public Shared Sub SetProperty(src As Object,
                                      proName As String,
                                      value As Object)

            ' 　プロパティ値設定
            SetProperty(src, proName, value, Nothing)

        End Sub

        ''' <summary>
        ''' 指定のオブジェクトのプロパティ値を操作します。
        ''' </summary>
        ''' <param name="src">操作対象オブジェクト</param>
        ''' <param name="proName">操作プロパティ名</param>
        ''' <param name="value">設定値</param>
        ''' <param name="index">操作タイミングのインデックス</param>
        Public Shared Sub SetProperty(src As Object,
                                      proName As String,
                                      value As Object,
                                      index As Object())

            ' 　プロパティ値設定
            Call src.GetType().GetProperty(proName).SetValue(src, value, index)

        End Sub

        ''' <summary>
        ''' 指定のリスト内に該当する項目が含まれているか？
        ''' </summary>
        ''' <param name="list">確認対象のリスト群</param>
        ''' <param name="name">主キーのプロパティ名</param>
        ''' <param name="find">確認対象の項目</param>
        ''' <returns>Ture:該当項目が含まれている</returns>
        ''' <remarks>プロパティ名に誤りがある場合はリフレクションによるエラーが発生</remarks>
        Public Shared Function IsListKey(list As System.Collections.IEnumerable,
                                         name As String,
                                         find As Object) As Boolean

            ' The PropertyInfo is looked up once, on the first element, and reused. Every element
            ' must be an instance of that property's declaring type, or GetValue throws. An empty
            ' list returns False without any lookup.
            Dim prop As PropertyInfo = Nothing
            For Each obj As Object In list
                If prop Is Nothing Then
                    ' A property name that does not exist leaves prop as Nothing, so the next line
                    ' throws NullReferenceException.
                    prop = obj.GetType().GetProperty(name)
                End If
                ' The comparison uses the stored value's own Equals, so a boxed Integer 1 does not
                ' match a Long 1. An element whose property value is Nothing is skipped.
                Dim value As Object = prop.GetValue(obj, Nothing)
                If value IsNot Nothing AndAlso value.Equals(find) Then
                    Return True
                End If
            Next obj

            ' 　戻り値設定
            Return False

        End Function

#End Region

    End Class

End Namespace

Imports System.ComponentModel

Namespace Sort
    ''' <summary>
    ''' 指定されたプロパティの値で比較します（SortBindingList 用）。Nothing は最小値として扱います。
    ''' </summary>
    Public Class StandardComparer(Of T)
        Implements IComparer(Of T)

        Private _prop As PropertyDescriptor
        Private _direction As ListSortDirection

        Public Sub New(prop As PropertyDescriptor, direction As ListSortDirection)
            _prop = prop
            _direction = direction
        End Sub

        Public Function Compare(x As T, y As T) As Integer Implements IComparer(Of T).Compare
            Dim result As Integer = CompareValue(_prop.GetValue(x), _prop.GetValue(y))
            Return If(_direction = ListSortDirection.Descending, -result, result)
        End Function

        Private Shared Function CompareValue(a As Object, b As Object) As Integer
            If a Is Nothing OrElse IsDBNull(a) Then Return If(b Is Nothing OrElse IsDBNull(b), 0, -1)
            If b Is Nothing OrElse IsDBNull(b) Then Return 1
            If TypeOf a Is IComparable Then Return DirectCast(a, IComparable).CompareTo(b)
            Return String.Compare(a.ToString(), b.ToString(), StringComparison.Ordinal)
        End Function

    End Class
End Namespace

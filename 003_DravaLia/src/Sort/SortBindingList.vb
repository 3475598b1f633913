' Makes a BindingList sortable, so bound controls can sort by a column. The underlying List(Of T)
' is reordered in place with StandardComparer, then a Reset notification refreshes every bound
' view.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design
Imports System.Security.Permissions

Namespace Sort
Public Class SortBindingList(Of T)
    Inherits BindingList(Of T)

    Private _isSorted As Boolean
    Private _sortProperty As PropertyDescriptor
    Private _sortDirection As ListSortDirection

    ''' <summary>
    ''' The given items are added to the inner list. Passing Nothing leaves the list empty.
    ''' </summary>
    Public Sub New(items As List(Of T))
        If items IsNot Nothing Then
            DirectCast(Me.Items, List(Of T)).AddRange(items)
        End If
    End Sub

    Protected Overrides ReadOnly Property SupportsSortingCore() As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides Sub ApplySortCore(prop As PropertyDescriptor, direction As ListSortDirection)

        ' TryCast guards against an inner list that is not a List(Of T). In that case nothing is
        ' sorted and _isSorted becomes False.
        Dim list As List(Of T) = TryCast(Me.Items, List(Of T))
        If list IsNot Nothing Then
            Dim comparer As New StandardComparer(Of T)(prop, direction)
            list.Sort(comparer)
            _isSorted = True
        Else
            _isSorted = False
        End If

        _sortProperty = prop
        _sortDirection = direction

        ' Reset tells bound controls to refresh after the reorder. Property and direction are
        ' stored even when no sort was applied.
        OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))

    End Sub

End Class
End Namespace

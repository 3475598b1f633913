' Wraps an array of WkEntityNoticeURL: SetImpDefine fills it from a list, and RetImpDefine returns
' it as a list without empty slots.
Namespace Entity.WorkEntity
Public Class WkEntityNoticeURLList
    Public _impDefine As WkEntityNoticeURL()
    Public Function SetImpDefine(ByVal DataList As List(Of WkEntityNoticeURL), ByVal dataCount As Integer) As Boolean
        ' Sized by dataCount, not DataList.Count: 2 items with dataCount 3 leave slot 2 as
        ' Nothing, which RetImpDefine later drops.
        ReDim _impDefine(dataCount - 1)

        Dim i As Integer = 0
        For Each n As WkEntityNoticeURL In DataList
            _impDefine(i) = n
            i += 1
        Next
        Return True
    End Function

    Public Function RetImpDefine() As List(Of WkEntityNoticeURL)

        Dim RetDataList As New List(Of WkEntityNoticeURL)

        ' Nothing only before any SetImpDefine call; dataCount 0 gives an empty array and so an
        ' empty list.
        If _impDefine Is Nothing Then
            Return Nothing
        End If

        For I = 0 To UBound(_impDefine)
            If _impDefine(I) Is Nothing Then
            Else
                RetDataList.Add(_impDefine(I))
            End If
        Next I

        Return RetDataList

    End Function

End Class
End Namespace

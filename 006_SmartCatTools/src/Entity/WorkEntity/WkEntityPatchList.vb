' Wraps an array of WkEntityPatch. SetFileList copies a list into the array, and RetFileList
' returns the non-Nothing entries as a new list, or Nothing if no array was ever set.
Option Explicit On

Namespace Entity.WorkEntity
    Public Class WkEntityPatchList
        Public _impDefine() As WkEntityPatch

        ''' <summary>プロパティにファイルエンティティセット</summary>
        Public Function SetFileList(ByVal DataList As List(Of WkEntityPatch), ByVal dataCount As Integer) As Boolean
            ' dataCount must be at least the list's count, or the loop runs past the end of the
            ' array. ReDim Preserve keeps earlier entries, so slots the list does not overwrite
            ' still hold what a previous call stored.
            ReDim Preserve _impDefine(dataCount - 1)
            Dim Index As Integer = 0
            For Each Define As WkEntityPatch In DataList
                _impDefine(Index) = Define
                Index = Index + 1
            Next
        End Function

        ''' <summary>ファイルエンティティリストを 抽出</summary>
        Public Function RetFileList() As System.Collections.Generic.List(Of WkEntityPatch)
            Dim DataList As New List(Of WkEntityPatch)
            If _impDefine Is Nothing Then
                RetFileList = Nothing
                Exit Function
            End If
            ' With dataCount 0 the array is empty, UBound is -1, and an empty list comes back.
            For Index As Integer = 0 To UBound(_impDefine)
                Dim Define As WkEntityPatch = _impDefine(Index)
                If Define Is Nothing Then Continue For
                DataList.Add(Define)
            Next

            RetFileList = DataList
        End Function

    End Class
End Namespace

' Shared helpers that select, from a list of dated master rows, the row in effect on a target
' date, for postal rows and for time-band rows.
Imports Norroto.SCat.DlvCo.Galdenex.Intfs

Namespace GaldenexService

    Public Class YtcMasterPack


        Public Shared Function RaedPostEntity(Of listType As IYPackPostEntity)(ByVal entitys As List(Of listType), ByVal trgDate As String) As listType
            ' A Nothing or empty list returns Nothing, as does a list with no row dated on or
            ' before trgDate.
            If entitys Is Nothing OrElse entitys.Count = 0 Then Return Nothing

            ' AcceptDate and trgDate are compared as strings, so both need the same fixed-width
            ' date format. First takes the largest AcceptDate among the matches.
            Dim orderEntity = From m As listType In entitys Where m.AcceptDate <= trgDate Order By m.AcceptDate Descending

            ' Enumerable ordering is stable, so among rows sharing the winning AcceptDate the one
            ' earliest in the list is returned.
            If orderEntity.Any = False Then Return Nothing
            Return orderEntity.First
        End Function
        ''' <summary>
        ''' Returns an empty string when no row applies, otherwise the selected row's SiwakeCodeTq;
        ''' RaedPostSiwakeCodeMl does the same for SiwakeCodeMl.
        ''' </summary>
        Public Shared Function RaedPostSiwakeCodeTq(Of listType As IYPackPostEntity)(ByVal entitys As List(Of listType), ByVal trgDate As String) As String
            Dim entity As listType = RaedPostEntity(Of listType)(entitys, trgDate)
            If entity Is Nothing Then
                Return ""
            Else
                Return entity.SiwakeCodeTq
            End If
        End Function
        Public Shared Function RaedPostSiwakeCodeMl(Of listType As IYPackPostEntity)(ByVal entitys As List(Of listType), ByVal trgDate As String) As String
            Dim entity As listType = RaedPostEntity(Of listType)(entitys, trgDate)
            If entity Is Nothing Then
                Return ""
            Else
                Return entity.SiwakeCodeMl
            End If
        End Function

        ''' <summary>
        ''' Uses the same selection rule as RaedPostEntity; YPackTimeChecker calls it to find the
        ''' time-band row for the shipping date.
        ''' </summary>
        Public Shared Function RaedTimeEntity(Of listType As IYPackTimeEntity)(ByVal entitys As List(Of listType), ByVal trgDate As String) As listType
            If entitys Is Nothing OrElse entitys.Count = 0 Then Return Nothing

            Dim orderEntity = From m As listType In entitys Where m.AcceptDate <= trgDate Order By m.AcceptDate Descending
            If orderEntity.Any = False Then Return Nothing
            Return orderEntity.First
        End Function


    End Class
End Namespace

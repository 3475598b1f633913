' Extends the important-notice work entity with a read flag, and with a display form of the title
' that turns stored line-break marks back into real line breaks.
Namespace Entity.BoundaryEntity
    ''' <summary>
    ''' 名称：通知情報
    ''' 機能：通知情報
    ''' </summary>
    Public Class BnEntityNoticeList
        Inherits WorkEntity.WkEntityImportantNotice

        ''' <summary>
        ''' New instances start unread ("0"), and the setter stores any string unchanged.
        ''' </summary>
        Private _readFlag As String = Consts.Status.Flg.FlgOff

        Public Overridable Property ReadFlag() As String
            Get
                Return _readFlag
            End Get
            Set(value As String)
                _readFlag = value
            End Set
        End Property

        Public ReadOnly Property ShowTitle() As String
            Get
                If String.IsNullOrEmpty(Title) Then
                    Return ""
                End If
                ' Example: "A<BR>B" becomes "A", then CR LF, then "B". Replace is case-sensitive,
                ' so "<br>" is left as it is.
                Return Title.Replace(Consts.Status.ImportInfo.WORK_NEW_LINE_MARK, Chr(13) & Chr(10))
            End Get
        End Property

    End Class
End Namespace

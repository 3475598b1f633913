Namespace Forms
    ''' <summary>
    ''' カレンダー画面(CalendarWindow)で使用する月カレンダー。
    ''' </summary>
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.MonthCalendar))>
    Public Class MonthCalendarExBase
        Inherits MonthCalendar
    End Class
End Namespace

''' <summary>
''' A date-picker dialog: callers seed the calendar through either write-only property, show the
''' form, then read the result. Picking a date sets the selection flag and closes the form. Until
''' that happens, the read properties return Nothing or an empty string. On load the window is
''' resized so its client area exactly fits the calendar.
''' </summary>
Public Class CalendarWindow
    Inherits DravaLia.Forms.FormExBase

    ''' <summary>
    ''' 日付が選択されたか
    ''' </summary>
    Private _isDateSelect As Boolean = False

    Public WriteOnly Property InitDateToDate() As DateTime
        Set(ByVal value As DateTime)
            myCalendar.SetDate(value)
        End Set
    End Property

    Public WriteOnly Property InitDateToString() As String
        Set(ByVal value As String)
            ' Slashes are removed before DateYmdF and the conversion, and text Convert.ToDateTime
            ' cannot parse throws here.
            myCalendar.SetDate(Convert.ToDateTime(Utility.SharedFormat.DateYmdF(Replace(value, "/", ""))))
        End Set
    End Property

    ''' <summary>
    ''' 日付が選択されたか
    ''' </summary>
    ''' <returns>True:選択されているFalse:選択されていない</returns>
    Public ReadOnly Property IsDateSelect() As Boolean
        Get
            Return _isDateSelect
        End Get
    End Property

    ''' <summary>
    ''' 選択された日付を取得する(DATE型)
    ''' </summary>
    Public ReadOnly Property SelectDateToDate() As DateTime
        Get
            ' Nothing becomes DateTime.MinValue for this value type, so check IsDateSelect first.
            If _isDateSelect = False Then Return Nothing

            Return myCalendar.SelectionStart
        End Get
    End Property

    ''' <summary>
    ''' 選択された日付を取得する(YYYY/MM/DD型・文字列形式)
    ''' </summary>
    Public ReadOnly Property SelectDateToString() As String
        Get
            If _isDateSelect = False Then Return ""

            Return myCalendar.SelectionStart.ToString("yyyy/MM/dd")
        End Get
    End Property


    Private Sub CalendarWindow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' フォームのサイズを決める
        Me.Height = Me.Height - (Me.ClientSize.Height - myCalendar.Height)
        Me.Width = Me.Width - (Me.ClientSize.Width - myCalendar.Width)
    End Sub


    Private Sub myCalendar_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles myCalendar.DateSelected
        ' This is set before Close, so the flag is already true when the caller reads the results.
        _isDateSelect = True

        ' 画面を閉じる
        Me.Close()
    End Sub

End Class

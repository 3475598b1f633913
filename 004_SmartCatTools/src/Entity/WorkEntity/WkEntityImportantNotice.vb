' Holds one notice item: its date and display date, title, link, whether it points to a PDF and
' its size, whether it is blank, and the area it is shown in. Every property is plain Overridable
' storage with no checks.
Namespace Entity.WorkEntity
Public Class WkEntityImportantNotice

    Private _date As String = String.Empty
    ''' <summary>
    ''' Brackets are needed because Date is a Visual Basic keyword; the value is text, not a Date.
    ''' </summary>
    Public Overridable Property [Date]() As String
        Get
            Return _date
        End Get
        Set(ByVal value As String)
            _date = value
        End Set
    End Property

    Private _display_date As String = String.Empty
    Public Overridable Property Display_Date() As String
        Get
            Return _display_date
        End Get
        Set(ByVal value As String)
            _display_date = value
        End Set
    End Property

    Private _title As String = String.Empty
    Public Overridable Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            _title = value
        End Set
    End Property

    Private _link_url As String = String.Empty
    Public Overridable Property Link_url() As String
        Get
            Return _link_url
        End Get
        Set(ByVal value As String)
            _link_url = value
        End Set
    End Property

    ''' <summary>
    ''' Both Boolean flags start False, so an item built without setting them counts as a non-PDF,
    ''' non-blank notice.
    ''' </summary>
    Private _is_pdf As Boolean = False
    Public Overridable Property Is_Pdf() As Boolean
        Get
            Return _is_pdf
        End Get
        Set(ByVal value As Boolean)
            _is_pdf = value
        End Set
    End Property

    ''' <summary>
    ''' Size is kept as text exactly as given; no unit or number format is enforced here.
    ''' </summary>
    Private _file_size As String = String.Empty
    Public Overridable Property FileSize() As String
        Get
            Return _file_size
        End Get
        Set(ByVal value As String)
            _file_size = value
        End Set
    End Property

    Private _is_blank As Boolean = False
    Public Overridable Property Is_Blank() As Boolean
        Get
            Return _is_blank
        End Get
        Set(ByVal value As Boolean)
            _is_blank = value
        End Set
    End Property

    Private _display_area As String = String.Empty
    Public Overridable Property Display_area() As String
        Get
            Return _display_area
        End Get
        Set(ByVal value As String)
            _display_area = value
        End Set
    End Property

End Class
End Namespace

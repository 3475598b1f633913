' Event data carrying a single row number, starting at 0, for a line-read event.
Imports Norroto.SCat.DlvCo.Galdenex.EnumType

Namespace Forms
Public Class YPackLineReadEventArgs
    Inherits System.EventArgs


    ''' <summary>
    ''' 行数
    ''' </summary>
    Public Property Row() As Long
        Get
            Return _row
        End Get
        Set(ByVal value As Long)
            _row = value
        End Set
    End Property
    Private _row As Long = 0

End Class
End Namespace

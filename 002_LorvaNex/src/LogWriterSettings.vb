' Holds logging settings deserialized from XML as strings, and turns the level and retention text
' into numbers with defaults when the text is not numeric.
Option Strict On

Public Class LogWriterSettings
    Public Property LogOutputFolder() As String
    Public Property LogOutputFormat() As String
    Public Property LogRetention() As String
    Public Property LogOutputLevel() As String
    ''' <summary>
    ''' Non-numeric or missing text falls back to 1, the INFO position in LogWriterUtility.LogLevel.
    ''' </summary>
    Public ReadOnly Property LogLevel() As Integer
        Get
            If IsNumeric(LogOutputLevel) Then
                Return CType(LogOutputLevel, Integer)
            Else
                Return 1 'INFO
            End If
        End Get
    End Property
    Public ReadOnly Property LogRetentionNum() As Integer
        Get
            If IsNumeric(LogRetention) Then
                Return CType(LogRetention, Integer)
            Else
                Return 10
            End If
        End Get
    End Property

End Class

' Carries one status message made of a Type code, Text and an Integer Value. The three constants
' are string codes, while Type itself is an unrestricted String.
Namespace Entity.WorkEntity
    Public Class WkEntityUserState

        Public Const LOG = "1"
        Public Const PROGRESS_BAR = "2"
        Public Const GRID_STATUS = "3"

        Public Property Type() As String
        Public Property Text() As String
        Public Property Value() As Integer

    End Class
End Namespace

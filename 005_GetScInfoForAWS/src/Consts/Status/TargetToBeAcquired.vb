' Defines code "0" for common and "1" for per-terminal, and GetName returns their labels.
' String.IsNullOrEmpty returns early, so Nothing, an empty string and unknown codes all give an
' empty string.
Option Compare Text

Namespace Consts.Status
Public Class TargetToBeAcquired
    ''' <summary>
    ''' 対象毎 共通
    ''' </summary>
    Public Const Kyotsu As String = "0"
    ''' <summary>
    ''' 対象毎 端末毎
    ''' </summary>
    Public Const Tanmatsu As String = "1"

    Public Shared Function GetName(ByVal targetToBeAcquired As String) As String
        If String.IsNullOrEmpty(targetToBeAcquired) Then Return ""
        Select Case targetToBeAcquired
            Case Kyotsu
                Return "共通"
            Case Tanmatsu
                Return "端末毎"
            Case Else
                Return ""
        End Select
    End Function
End Class
End Namespace

' Turns an import error flag, optionally combined with an address error flag, into a status label
' or a row color. TORIKOMI_ERROR decides the result on its own. With TORIKOMI_NOMAL, the address
' flag chooses between the normal outcome and the needs-checking one.
Option Compare Text

Namespace Consts.Db
Public Class TorikomiErrFlag

    Public Const TORIKOMI_NOMAL As String = "0"   '正常
    Public Const TORIKOMI_ERROR As String = "1"   '警告

    Public Shared Function GetName(syukaYoteiStrkFlag As String) As String
        If syukaYoteiStrkFlag Is Nothing Then
            Return ""
        End If

        Select Case syukaYoteiStrkFlag
            Case TorikomiErrFlag.TORIKOMI_NOMAL
                Return "正常"
            Case TorikomiErrFlag.TORIKOMI_ERROR
                Return "警告有"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' With the normal flag, an address flag other than "0" or "1", Nothing included, matches no
    ''' inner case and falls through to the final empty string. With the error flag, the address
    ''' flag is ignored.
    ''' </summary>
    Public Shared Function GetName(torikomiErrFlag As String, nhsAddrErrorFlg As String) As String

        If torikomiErrFlag Is Nothing Then
            Return ""
        End If

        Select Case torikomiErrFlag
            Case TORIKOMI_NOMAL
                Select Case nhsAddrErrorFlg
                    Case "0"
                        Return "正常"
                    Case "1"
                        Return "要確認"
                End Select

            Case TORIKOMI_ERROR
                Return "警告有"

        End Select

        Return ""
    End Function

    ''' <summary>
    ''' Unlike GetName, there is no Nothing check; an unmatched flag keeps the window color.
    ''' Example: "0" with "1" gives the pale yellow, and "1" with any address flag gives the red
    ''' tint.
    ''' </summary>
    Public Shared Function GetColor(torikomiErrFlag As String, nhsAddrErrorFlg As String) As Color
        Dim clr As Color = SystemColors.Window  '初期化しておくと下のSelect文で代入されないケースを救済してくれる

        Select Case torikomiErrFlag
            Case TORIKOMI_NOMAL
                Select Case nhsAddrErrorFlg
                    Case "0"
                        clr = SystemColors.Window
                    Case "1"
                        clr = Color.FromArgb(240, 248, 154)
                End Select

            Case TORIKOMI_ERROR
                clr = Color.FromArgb(255, 137, 134)

        End Select

        Return clr
    End Function

End Class
End Namespace

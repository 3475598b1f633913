Option Compare Text

Namespace Consts
''' <summary>
''' 出荷予定出力形式. The Is* helpers group the codes as 005's Consts.Db.SyukaYoteiOutputType does:
''' 992 covers 2 and 7; MAX covers 3, 4 and 5; mail covers 6 and 7; 受取選択 is 8.
''' </summary>
Public Class SyukaYoteiOutputType

    Public Const FIXED_992 As String = "2"
    Public Const MAX_LAYOUT As String = "3"  'MAX FORMAT
    Public Const NEW_MAX_LAYOUT As String = "4"  'MAX FORMAT
    Public Const NEW2_MAX_LAYOUT As String = "5"  'MAX FORMAT
    Public Const FIXED_1220_MAIL As String = "6"
    Public Const FIXED_992_MAIL As String = "7"
    Public Const FIXED_1220_UKETORISENTAKU As String = "8"

    Public Shared Function IsFixed992(type As String) As Boolean
        Select Case type
            Case SyukaYoteiOutputType.FIXED_992,
                 SyukaYoteiOutputType.FIXED_992_MAIL
                Return True

            Case Else
                Return False
        End Select
    End Function

    Public Shared Function IsMaxLayout(type As String) As Boolean
        Select Case type
            Case SyukaYoteiOutputType.MAX_LAYOUT,
                 SyukaYoteiOutputType.NEW_MAX_LAYOUT,
                 SyukaYoteiOutputType.NEW2_MAX_LAYOUT
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Shared Function IsFixedMail(type As String) As Boolean
        Select Case type
            Case SyukaYoteiOutputType.FIXED_992_MAIL,
                 SyukaYoteiOutputType.FIXED_1220_MAIL
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Shared Function IsFixed1220Uketorisentaku(type As String) As Boolean
        Return type = SyukaYoteiOutputType.FIXED_1220_UKETORISENTAKU
    End Function

End Class
End Namespace

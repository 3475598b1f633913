' Defines nine output format codes, "0" to "8", and groups them with predicates for the fixed 1220
' variants, fixed 992 variants, MAX layouts, mail variants and B2 XML. One code can satisfy more
' than one predicate: "6" is both fixed 1220 and mail, and "7" is both fixed 992 and mail.
' GetTypeList supplies display labels indexed by code value. GetMaxLayoutType turns a MAX layout
' code into a sub-type number.
Option Compare Text

Namespace Consts.Db
Public Class SyukaYoteiOutputType

    Public Const FIXED_1220 As String = "0"
    Public Const B2_XML As String = "1"
    Public Const FIXED_992 As String = "2"
    Public Const MAX_LAYOUT As String = "3"  'MAX FORMAT
    Public Const NEW_MAX_LAYOUT As String = "4"  'MAX FORMAT
    Public Const NEW2_MAX_LAYOUT As String = "5"  'MAX FORMAT
    Public Const FIXED_1220_MAIL As String = "6"
    Public Const FIXED_992_MAIL As String = "7"
    Public Const FIXED_1220_UKETORISENTAKU As String = "8"

    Public Shared Function IsFixed1220(type As String) As Boolean
        Select Case type
            Case SyukaYoteiOutputType.FIXED_1220,
                 SyukaYoteiOutputType.FIXED_1220_MAIL,
                 SyukaYoteiOutputType.FIXED_1220_UKETORISENTAKU

                Return True
            Case Else
                Return False
        End Select
    End Function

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

    Public Shared Function IsB2XML(type As String) As Boolean
        If type = SyukaYoteiOutputType.B2_XML Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' The array has nine slots, 0 to 8, and slot i holds the label for output type code i. For
    ''' example, list(2) is the fixed 992 label for FIXED_992 "2". Adding a code means growing the
    ''' array to match.
    ''' </summary>
    Public Shared Function GetTypeList() As String()
        Dim list(8) As String
        list(0) = "固定長1220形式"
        list(1) = "B2XML形式"
        list(2) = "固定長992形式"
        list(3) = "ＭＡＸレイアウト"
        list(4) = "新ＭＡＸレイアウト"
        list(5) = "新々ＭＡＸレイアウト"
        list(6) = "固定長1220形式(メール通知版)"
        list(7) = "固定長992形式(メール通知版)"
        list(8) = "固定長1220形式(受取選択)"
        Return list
    End Function

    'MAXフォーマットの種別取得
    Public Shared Function GetMaxLayoutType(type As String) As String
        Select Case type
            Case MAX_LAYOUT : Return "0"
            Case NEW_MAX_LAYOUT : Return "1"
            Case NEW2_MAX_LAYOUT : Return "2"
            Case Else : Return "0"
        End Select
    End Function

End Class
End Namespace

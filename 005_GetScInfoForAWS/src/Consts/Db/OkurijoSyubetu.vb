' Defines type codes, mostly single characters plus the three-character "200" and "300", and maps
' them to labels and row background colors. GetName and GetColor are separate lookups over the
' same constants. They treat unknown input differently: GetName returns fallback text, while
' GetColor reports False.
Option Compare Text

Namespace Consts.Db
Public Class OkurijoSyubetu

    Public Const HATU_BARAI As String = "0"
    Public Const COLLECT As String = "2"
    Public Const MAIL As String = "3"
    Public Const TIME As String = "4"
    Public Const CHAKU_BARAI As String = "5"
    Public Const SOKUTATSU_MAIL As String = "6"
    Public Const NEKOPOSU As String = "7"
    Public Const COMPACT As String = "8"
    Public Const COMPACT_COLLECT As String = "9"
    ''' <summary>
    ''' DUMMY_SYUBETU appears in neither method, so GetName returns the undefined-type text for it
    ''' and GetColor returns False.
    ''' </summary>
    Public Const DUMMY_SYUBETU As String = "Z"
    '新規送り状
    Public Const SEINO_MOTO_BARAI As String = "200"
    Public Const SAGAWA_RIKU_BIN As String = "300"

    ''' <summary>
    ''' Nothing yields "", but a non-null unknown code yields "未定義の送り状種別". The other GetName methods
    ''' in this namespace return "" for unknown codes.
    ''' </summary>
    Public Shared Function GetName(okurijoSyubetu As String) As String
        If okurijoSyubetu Is Nothing Then
            Return ""
        End If

        Select Case okurijoSyubetu
            Case HATU_BARAI
                Return "発払"
            Case COLLECT
                Return "コレクト"
            Case MAIL
                Return "ＤＭ便"
            Case TIME
                Return "タイム"
            Case CHAKU_BARAI
                Return "着払"
            Case SOKUTATSU_MAIL
                Return "メール便速達"
            Case NEKOPOSU
                Return "ネコポス"
            Case COMPACT
                Return "コンパクト"
            Case COMPACT_COLLECT
                Return "コンパクトコレクト"
            Case SEINO_MOTO_BARAI
                Return "西濃元払い"
            Case SAGAWA_RIKU_BIN
                Return "佐川(陸便)"
            Case Else
                Return "未定義の送り状種別"
        End Select

    End Function

    ''' <summary>
    ''' clr is written only when True is returned. On False, which covers Nothing, TIME,
    ''' CHAKU_BARAI, "200" and "300", the caller's color keeps its previous value. MAIL,
    ''' SOKUTATSU_MAIL and NEKOPOSU share one tint, as do COLLECT and COMPACT_COLLECT.
    ''' </summary>
    Public Shared Function GetColor(okurijoSyubetu As String, ByRef clr As System.Drawing.Color) As Boolean
        If okurijoSyubetu Is Nothing Then
            Return False
        End If

        Select Case okurijoSyubetu
            Case HATU_BARAI
                clr = Color.FromArgb(229, 255, 229)
                Return True
            Case COLLECT
                clr = Color.FromArgb(255, 229, 255)
                Return True
            Case MAIL, SOKUTATSU_MAIL
                clr = Color.FromArgb(255, 255, 229)
                Return True
            Case NEKOPOSU
                clr = Color.FromArgb(255, 255, 229)
                Return True
            Case COMPACT
                clr = Color.FromArgb(235, 255, 235)
                Return True
            Case COMPACT_COLLECT
                clr = Color.FromArgb(255, 229, 255)
                Return True
            Case Else
                Return False
        End Select

    End Function


End Class
End Namespace

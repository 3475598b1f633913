' Maps two-character delivery time-slot codes to a full label, a short label, a four-digit slot
' code and "from" wording. Each lookup first calls a master-row fetch (GetDbValue, GetDbValueSeino
' or GetDbValueSagawa) and returns a field of the row when one comes back. Otherwise a fixed
' Select Case table answers, and unknown codes yield "". The two-argument overloads choose the
' fetch from the carrier code derived from okurijoSyubetu, then fall back to the one-argument
' GetName or GetNameMini. The fetches read the object stored through the write-only SharedInfo
' property.
Option Compare Text

Namespace Consts.Db
Public Class NohinSiteiTimeKbn

    Public Const SITEI_NASI As String = "00"
    Public Const GOZENCYU As String = "08"
    Public Const TIME12_14 As String = "12"
    Public Const TIME14_16 As String = "14"
    Public Const TIME16_18 As String = "16"
    Public Const TIME18_20 As String = "18"
    Public Const TIME20_21 As String = "20"
    Public Const TIME_S10 As String = "10"
    Public Const TIME_S17 As String = "17"
    Public Const SITEI_HUKA As String = "99"
    ''' <summary>
    ''' SEINO_MADE_HAITATSU appears in none of the Select Case tables below, so without a master row
    ''' every name and code lookup returns "" for "30".
    ''' </summary>
    Public Const SEINO_MADE_HAITATSU As String = "30"


    ''' <summary>
    ''' Shared at class level, so one assignment through SharedInfo serves every caller; each fetch
    ''' method copies it into a local before building its result.
    ''' </summary>
    Private Shared _sharedInfo As MyApplication.SharedInformation
    ''' <summary>
    ''' Write-only: outside code can set the shared information but cannot read it back through this
    ''' class.
    ''' </summary>
    Public Shared WriteOnly Property SharedInfo As MyApplication.SharedInformation
        Set(ByVal value As MyApplication.SharedInformation)
            _sharedInfo = value
        End Set
    End Property

    ''' <summary>
    ''' General fetch used by GetName, GetNameMini, GetYTCCode and DeliverySTime; a Nothing return
    ''' sends each of them to its fixed table.
    ''' </summary>
    Public Shared Function GetDbValue(nohinSiteiTimeKbn As String) As Entity.DatabaseEntity.MHanyoMDbEntity
        Dim info As MyApplication.SharedInformation = _sharedInfo

        Dim dbEntity As Entity.DatabaseEntity.MHanyoMDbEntity = Nothing
        Return dbEntity
    End Function

    ''' <summary>
    ''' Carrier-specific fetch used by GetNameSeino, and by the overloads when the carrier code is
    ''' "2".
    ''' </summary>
    Public Shared Function GetDbValueSeino(nohinSiteiTimeKbn As String) As Entity.DatabaseEntity.MHanyoMDbEntity
        Dim info As MyApplication.SharedInformation = _sharedInfo

        Dim dbEntity As Entity.DatabaseEntity.MHanyoMDbEntity = Nothing
        Return dbEntity
    End Function

    ''' <summary>
    ''' Carrier-specific fetch used only by the two-argument overloads when the carrier code is "3".
    ''' </summary>
    Public Shared Function GetDbValueSagawa(nohinSiteiTimeKbn As String) As Entity.DatabaseEntity.MHanyoMDbEntity
        Dim info As MyApplication.SharedInformation = _sharedInfo

        Dim dbEntity As Entity.DatabaseEntity.MHanyoMDbEntity = Nothing
        Return dbEntity
    End Function

    ''' <summary>
    ''' Full label: Naiyo2Char from a master row if one is found, else the fixed text, for example
    ''' "12" gives "12～14時". Nothing returns "" before any fetch is made.
    ''' </summary>
    Public Shared Function GetName(nohinSiteiTimeKbn As String) As String
        If nohinSiteiTimeKbn Is Nothing Then
            Return ""
        End If

        Dim dbEntity As Entity.DatabaseEntity.MHanyoMDbEntity = GetDbValue(nohinSiteiTimeKbn)
        If dbEntity IsNot Nothing Then
            Return dbEntity.Naiyo2Char
        End If

        ' An unlisted code such as "30", or an empty string, lands in Case Else and yields "".
        Select Case nohinSiteiTimeKbn
            Case SITEI_NASI
                Return "指定なし"
            Case GOZENCYU
                Return "午前中"
            Case TIME12_14
                Return "12～14時"
            Case TIME14_16
                Return "14～16時"
            Case TIME16_18
                Return "16～18時"
            Case TIME18_20
                Return "18～20時"
            Case TIME20_21
                Return "20～21時"
            Case TIME_S10
                Return "午前10時まで"
            Case TIME_S17
                Return "午後5時まで"
            Case SITEI_HUKA
                Return "指定不可"
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Short label: Naiyo3Char from a master row, else fixed text that drops the trailing 時 on the
    ''' hour ranges, for example "14" gives "14～16".
    ''' </summary>
    Public Shared Function GetNameMini(nohinSiteiTimeKbn As String) As String
        If nohinSiteiTimeKbn Is Nothing Then
            Return ""
        End If

        Dim dbEntity As Entity.DatabaseEntity.MHanyoMDbEntity = GetDbValue(nohinSiteiTimeKbn)
        If dbEntity IsNot Nothing Then
            Return dbEntity.Naiyo3Char
        End If

        Select Case nohinSiteiTimeKbn
            Case SITEI_NASI
                Return "指定なし"
            Case GOZENCYU
                Return "午前中"
            Case TIME12_14
                Return "12～14"
            Case TIME14_16
                Return "14～16"
            Case TIME16_18
                Return "16～18"
            Case TIME18_20
                Return "18～20"
            Case TIME20_21
                Return "20～21"
            Case TIME_S10
                Return "午前10時"
            Case TIME_S17
                Return "午後5時"
            Case SITEI_HUKA
                Return "指定不可"
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Uses the same fixed table as GetName, but the master row comes from GetDbValueSeino instead
    ''' of GetDbValue.
    ''' </summary>
    Public Shared Function GetNameSeino(nohinSiteiTimeKbn As String) As String
        If nohinSiteiTimeKbn Is Nothing Then
            Return ""
        End If

        Dim dbEntity As Entity.DatabaseEntity.MHanyoMDbEntity = GetDbValueSeino(nohinSiteiTimeKbn)
        If dbEntity IsNot Nothing Then
            Return dbEntity.Naiyo2Char
        End If

        Select Case nohinSiteiTimeKbn
            Case SITEI_NASI
                Return "指定なし"
            Case GOZENCYU
                Return "午前中"
            Case TIME12_14
                Return "12～14時"
            Case TIME14_16
                Return "14～16時"
            Case TIME16_18
                Return "16～18時"
            Case TIME18_20
                Return "18～20時"
            Case TIME20_21
                Return "20～21時"
            Case TIME_S10
                Return "午前10時まで"
            Case TIME_S17
                Return "午後5時まで"
            Case SITEI_HUKA
                Return "指定不可"
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Four-character slot code: Key3Char from a master row, else the start hour followed by the
    ''' end hour. Example: "08" gives "0812" and "18" gives "1820". The "until" codes put "00" in
    ''' the start position, so "10" gives "0010", and "00" gives "0000".
    ''' </summary>
    Public Shared Function GetYTCCode(nohinSiteiTimeKbn As String) As String
        If nohinSiteiTimeKbn Is Nothing Then
            Return ""
        End If

        Dim dbEntity As Entity.DatabaseEntity.MHanyoMDbEntity = GetDbValue(nohinSiteiTimeKbn)
        If dbEntity IsNot Nothing Then
            Return dbEntity.Key3Char
        End If

        Select Case nohinSiteiTimeKbn
            Case SITEI_NASI
                Return "0000"
            Case GOZENCYU
                Return "0812"
            Case TIME12_14
                Return "1214"
            Case TIME14_16
                Return "1416"
            Case TIME16_18
                Return "1618"
            Case TIME18_20
                Return "1820"
            Case TIME20_21
                Return "2021"
            Case TIME_S10
                Return "0010"
            Case TIME_S17
                Return "0017"
            Case SITEI_HUKA
                Return "9999"
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' "From" wording: Naiyo4Char from a master row, else a phrase built on the slot's start hour,
    ''' such as "14" giving "14時以降".
    ''' </summary>
    Public Shared Function DeliverySTime(nohinSiteiTimeKbn As String) As String
        If nohinSiteiTimeKbn Is Nothing Then
            Return ""
        End If

        Dim dbEntity As Entity.DatabaseEntity.MHanyoMDbEntity = GetDbValue(nohinSiteiTimeKbn)
        If dbEntity IsNot Nothing Then
            Return dbEntity.Naiyo4Char
        End If

        ' SITEI_NASI has no case here, so "00" yields "" from this method even though GetName
        ' gives it a label.
        Select Case nohinSiteiTimeKbn
            Case GOZENCYU
                Return "午前中以降"
            Case TIME12_14
                Return "12時以降"
            Case TIME14_16
                Return "14時以降"
            Case TIME16_18
                Return "16時以降"
            Case TIME18_20
                Return "18時以降"
            Case TIME20_21
                Return "20時以降"
            Case TIME_S10
                Return "午前10時まで"
            Case TIME_S17
                Return "午後5時まで"
            Case SITEI_HUKA
                Return "時間帯選択不可"
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Carrier-aware full label. The code from UnsoKaishaKbn.GetCodeByOkurijoSyubetu picks the
    ''' fetch: "2" uses GetDbValueSeino, "3" uses GetDbValueSagawa and "0" uses GetDbValue.
    ''' </summary>
    Public Shared Function GetName(nohinSiteiTimeKbn As String, okurijoSyubetu As String) As String
        If nohinSiteiTimeKbn Is Nothing Then
            Return ""
        End If

        Dim dbEntity As Entity.DatabaseEntity.MHanyoMDbEntity = Nothing

        ' Any other carrier code matches no case and leaves dbEntity Nothing, so the result comes
        ' from the one-argument GetName.
        Select Case UnsoKaishaKbn.GetCodeByOkurijoSyubetu(okurijoSyubetu)
            Case "2"
                dbEntity = GetDbValueSeino(nohinSiteiTimeKbn)
            Case "3"
                dbEntity = GetDbValueSagawa(nohinSiteiTimeKbn)
            Case "0"
                dbEntity = GetDbValue(nohinSiteiTimeKbn)
        End Select

        If dbEntity IsNot Nothing Then
            Return dbEntity.Naiyo2Char
        Else
            ' The fallback always uses the general table, even for "2" or "3". Example: carrier
            ' "3" with no row and code "16" gives "16～18時".
            Return GetName(nohinSiteiTimeKbn)
        End If
    End Function

    ''' <summary>
    ''' Takes the short Naiyo3Char when a master row is found. Otherwise it falls back to GetNameMini.
    ''' </summary>
    Public Shared Function GetNameMini(nohinSiteiTimeKbn As String, okurijoSyubetu As String) As String
        If nohinSiteiTimeKbn Is Nothing Then
            Return ""
        End If

        Dim dbEntity As Entity.DatabaseEntity.MHanyoMDbEntity = Nothing

        ' Same carrier dispatch as the GetName overload; an unmatched carrier code falls through
        ' to the one-argument GetNameMini.
        Select Case UnsoKaishaKbn.GetCodeByOkurijoSyubetu(okurijoSyubetu)
            Case "2"
                dbEntity = GetDbValueSeino(nohinSiteiTimeKbn)
            Case "3"
                dbEntity = GetDbValueSagawa(nohinSiteiTimeKbn)
            Case "0"
                dbEntity = GetDbValue(nohinSiteiTimeKbn)
        End Select

        If dbEntity IsNot Nothing Then
            Return dbEntity.Naiyo3Char
        Else
            Return GetNameMini(nohinSiteiTimeKbn)
        End If
    End Function

    ''' <summary>
    ''' Works like the carrier-aware GetName, except that a found row with an empty or Nothing
    ''' Naiyo2Char yields Naiyo1Char instead of an empty label.
    ''' </summary>
    Public Shared Function GetDisplayName(nohinSiteiTimeKbn As String, okurijoSyubetu As String) As String
        If nohinSiteiTimeKbn Is Nothing Then
            Return ""
        End If

        Dim dbEntity As Entity.DatabaseEntity.MHanyoMDbEntity = Nothing

        Select Case UnsoKaishaKbn.GetCodeByOkurijoSyubetu(okurijoSyubetu)
            Case "2"
                dbEntity = GetDbValueSeino(nohinSiteiTimeKbn)
            Case "3"
                dbEntity = GetDbValueSagawa(nohinSiteiTimeKbn)
            Case "0"
                dbEntity = GetDbValue(nohinSiteiTimeKbn)
        End Select

        If dbEntity IsNot Nothing Then
            If String.IsNullOrEmpty(dbEntity.Naiyo2Char) = True Then
                Return dbEntity.Naiyo1Char
            Else
                Return dbEntity.Naiyo2Char
            End If
        Else
            Return GetName(nohinSiteiTimeKbn)
        End If

    End Function

    ''' <summary>
    ''' Nothing, "" and "00" all count as no time specified; any other value, unknown codes
    ''' included, returns False. For Nothing, GetName returns "" while this returns True.
    ''' </summary>
    Public Shared Function IsSiteiNasi(nohinSiteiTimeKbn As String) As Boolean
        If String.IsNullOrEmpty(nohinSiteiTimeKbn) = True Then Return True  'nullの場合を警戒.
        If nohinSiteiTimeKbn = SITEI_NASI Then Return True
        Return False
    End Function

End Class
End Namespace

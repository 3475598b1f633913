' Represents flags as the strings "1" and "0" and converts between them, Booleans and display
' labels. The three GetName functions share one pattern: null, empty or any value other than "1"
' or "0" gives an empty string, so the result can be shown directly. GetFlagValueByString and
' IsFlgOn instead treat everything except exactly "1" as off.
Namespace Consts.Status
    ''' <summary>
    ''' 名称：Flg
    ''' 機能：フラグステータス
    ''' </summary>
    Public Class Flg
        ''' <summary>
        ''' Comparisons in this class are exact string matches, so values like " 1" or "true" never
        ''' count as on.
        ''' </summary>
        Public Const FlgOn As String = "1"
        Public Const FlgOff As String = "0"

        ''' <summary>
        ''' フラグから対応名称を取得
        ''' </summary>
        ''' <param name="flg">
        ''' True:ON
        ''' False:OFF
        ''' </param>
        ''' <returns>
        ''' True:ON
        ''' False:OFF
        ''' </returns>
        Public Shared Function GetNameONOFF(flg As String) As String
            If String.IsNullOrEmpty(flg) Then
                Return ""
            End If

            ' Example: "1" gives "ON", "0" gives "OFF", and "2" falls to Case Else and gives an
            ' empty string.
            Select Case flg
                Case FlgOn
                    Return "ON"
                Case FlgOff
                    Return "OFF"
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>
        ''' フラグから対応名称を取得
        ''' </summary>
        ''' <param name="flg">
        ''' True:あり
        ''' False:なし
        ''' </param>
        ''' <returns>
        ''' True:あり
        ''' False:なし
        ''' </returns>
        Public Shared Function GetNameAriNasi(flg As String) As String
            If String.IsNullOrEmpty(flg) Then
                Return ""
            End If

            ' Same mapping as GetNameONOFF, but with the labels "あり" and "なし".
            Select Case flg
                Case FlgOn
                    Return "あり"
                Case FlgOff
                    Return "なし"
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>
        ''' フラグから対応名称を取得
        ''' </summary>
        ''' <param name="flg">
        ''' True:可
        ''' False:不可
        ''' </param>
        ''' <returns>
        ''' True:可
        ''' False:不可
        ''' </returns>
        Public Shared Function GetNameKaFuka(flg As String) As String
            If String.IsNullOrEmpty(flg) Then
                Return ""
            End If

            ' Same mapping again, with the labels "可" and "不可".
            Select Case flg
                Case FlgOn
                    Return "可"
                Case FlgOff
                    Return "不可"
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>
        ''' 値からフラグを取得
        ''' </summary>
        ''' <param name="value">値</param>
        ''' <returns>フラグ</returns>
        Public Shared Function GetFlagValueByBoolean(value As Boolean) As String
            ' Turns a Boolean into the stored flag form, so True becomes "1" and False becomes
            ' "0".
            If value Then
                Return Flg.FlgOn
            End If

            Return Flg.FlgOff
        End Function

        ''' <summary>
        ''' 値からフラグを取得
        ''' </summary>
        ''' <param name="value">値</param>
        ''' <returns>フラグ</returns>
        Public Shared Function GetFlagValueByString(value As String) As String
            ' Turns any input into a valid flag. "1" stays "1", while Nothing, "", "0", "2" or
            ' "on" all become "0".
            If value = Flg.FlgOn Then
                Return Flg.FlgOn
            End If

            Return Flg.FlgOff
        End Function

        ''' <summary>
        ''' フラグがONであるかどうの確認
        ''' </summary>
        ''' <param name="value">フラグ</param>
        Public Shared Function IsFlgOn(value As String) As Boolean
            ' Same test as GetFlagValueByString but returns a Boolean. In VB, Nothing compares
            ' equal to an empty string, so a Nothing input gives False and does not throw.
            If value = Flg.FlgOn Then
                Return True
            End If

            Return False
        End Function

    End Class
End Namespace

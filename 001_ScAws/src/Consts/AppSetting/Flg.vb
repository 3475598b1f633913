' Holds the generic on/off flag codes and converts a flag into the text "ON" or "OFF".
' Unrecognised, Nothing or empty flags give an empty string.
Option Compare Text
Option Strict On
Option Explicit On

Namespace Consts.AppSetting
    ''' <summary>
    ''' フラグで使用するステータス
    ''' <remarks>定数フィールドではオーバーライドできないため</remarks>
    ''' </summary>
    Public Class Flg
        Public Const FlgOn As String = "1"
        Public Const FlgOff As String = "0"

        ''' <summary>
        ''' フラグ取得
        ''' </summary>
        ''' <param name="flg">フラグ</param>
        ''' <returns>フラグによるON OFF返却</returns>
        ''' <remarks></remarks>
        Public Shared Function GetNameONOFF(ByVal flg As String) As String
            Dim ret As String
            If String.IsNullOrEmpty(flg) Then
                ret = ""
            Else
                ' The literals duplicate FlgOn and FlgOff, so keep both places in step when a code
                ' changes.
                Select Case flg
                    Case "1"
                        ret = "ON"
                    Case "0"
                        ret = "OFF"
                    Case Else
                        ret = ""
                End Select
            End If

            Return ret
        End Function
    End Class
End Namespace

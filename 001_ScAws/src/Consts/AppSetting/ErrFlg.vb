' Holds the error-flag codes and converts a flag into a Japanese "error present/absent" label.
' Unrecognised, Nothing or empty flags give an empty string.
Option Compare Text
Option Strict On
Option Explicit On

Namespace Consts.AppSetting
    ''' <summary>
    ''' エラーフラグの定数クラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ErrFlg
        Public Const ErrFlgOn As String = "1"
        Public Const ErrFlgOff As String = "0"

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
                ' The literals duplicate ErrFlgOn and ErrFlgOff; if either constant changes,
                ' update the matching Case as well.
                Select Case flg
                    Case "1"
                        ret = "エラー有り"
                    Case "0"
                        ret = "エラー無し"
                    Case Else
                        ret = ""
                End Select
            End If

            Return ret
        End Function
    End Class
End Namespace

' Maps an activation-mode code to a Japanese display label, in a short form and a full form. Only
' SP_ONRY yields text. Nothing, NORMAL and any other code all yield an empty string. FormEx
' appends the full form to window titles.
Option Compare Text
Option Strict On
Option Explicit On

Namespace Consts.AppSetting
    ''' <summary>
    ''' 起動モードの定数クラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ActivationMode
        Public Const SP_ONRY As String = "SP"
        Public Const NORMAL As String = ""

        ''' <summary>
        ''' 起動モードを日本語で取得する
        ''' </summary>
        ''' <param name="_activationMode"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GetName(ByVal _activationMode As String) As String
            ' Nothing is treated like NORMAL, so callers always get a string back.
            If (_activationMode Is Nothing) Then
                Return NORMAL
            End If

            ' Option Compare Text makes this match case-insensitive, so "sp" also returns the
            ' short label.
            Select Case _activationMode
                Case SP_ONRY
                    Return "ＳＰ専用"
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>
        ''' 起動モードを日本語フルネームで取得する
        ''' </summary>
        ''' <param name="_activationMode"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GetFullName(ByVal _activationMode As String) As String
            If (_activationMode Is Nothing) Then
                Return NORMAL
            End If

            ' Same case-insensitive match as GetName; only the returned wording differs.
            Select Case _activationMode
                Case SP_ONRY
                    Return "セキュリティパッケージ専用"
                Case Else
                    Return ""
            End Select
        End Function
    End Class
End Namespace

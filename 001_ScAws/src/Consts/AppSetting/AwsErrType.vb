' Defines the AWS error-type codes and turns a code into its Japanese label for display. Unknown
' codes, Nothing and empty strings give an empty label.
Option Compare Text
Option Strict On
Option Explicit On

Namespace Consts.AppSetting
    ''' <summary>
    ''' エラー種別
    ''' </summary>
    Public Class AwsErrType
        ''' <summary>
        ''' 送信設定エラー
        ''' </summary>
        Public Const Sender As String = "0"
        ''' <summary>
        ''' サービスエラー
        ''' </summary>
        Public Const Receiver As String = "1"
        ''' <summary>
        ''' 認識不可エラー
        ''' </summary>
        Public Const Unknown As String = "2"

        Public Shared Function GetNameErrType(ByVal errflg As String) As String
            Dim ret As String
            If String.IsNullOrEmpty(errflg) Then
                ret = ""
            Else
                ' These literals repeat the values of Sender, Receiver and Unknown, so changing a
                ' constant means changing the matching Case here too.
                Select Case errflg
                    Case "0"
                        ret = "送信設定エラー"
                    Case "1"
                        ret = "サービスエラー"
                    Case "2"
                        ret = "認識不可エラー"
                    Case Else
                        ret = ""
                End Select
            End If

            Return ret
        End Function
    End Class
End Namespace

' Holds the upload/download status codes and converts a code into its Japanese label. Any other
' value, including Nothing or empty, gives an empty string.
Option Compare Text
Option Strict On
Option Explicit On

Namespace Consts.AppSetting
    ''' <summary>
    ''' AWSで使用するステータス
    ''' <remarks>定数フィールドではオーバーライドできないため</remarks>
    ''' </summary>
    Public Class AwsStatus
        Public Const UplLoad As String = "1"
        Public Const DownLoad As String = "0"

        ''' <summary>
        ''' ステータス取得
        ''' </summary>
        ''' <param name="awsStatus">アップロードorダウンロード</param>
        ''' <returns>アップロードorダウンロード</returns>
        ''' <remarks></remarks>
        Public Shared Function GetNameONOFF(ByVal awsStatus As String) As String
            Dim ret As String
            If String.IsNullOrEmpty(awsStatus) Then
                ret = ""
            Else
                ' "1" and "0" mirror UplLoad and DownLoad; the two must be kept in step, or a
                ' status will silently map to an empty label.
                Select Case awsStatus
                    Case "1"
                        ret = "アップロード"
                    Case "0"
                        ret = "ダウンロード"
                    Case Else
                        ret = ""
                End Select
            End If

            Return ret
        End Function

    End Class
End Namespace

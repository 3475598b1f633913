Option Compare Text

Namespace Consts

    ''' <summary>
    ''' 入力方法区分 (as 005's Consts.Db.HanyoCode.InputType)
    ''' </summary>
    Public Class InputType

        ''' <summary>
        ''' ＰＣ
        ''' </summary>
        Public Const PC As String = "1"

        ''' <summary>
        ''' 携帯電話（フィーチャーフォン・スマートフォン等）
        ''' </summary>
        Public Const CELLPHONE As String = "2"

        ''' <summary>
        ''' 機種区分
        ''' </summary>
        ''' <param name="value">機種区分</param>
        ''' <returns>機種区分</returns>
        Public Shared Function GetYoteiInputType(ByVal value As String) As String
            If String.IsNullOrEmpty(value) Then
                Return InputType.PC
            End If
            If value <> CELLPHONE Then
                Return InputType.PC
            End If
            Return InputType.CELLPHONE
        End Function

        ''' <summary>
        ''' 入力方法区分
        ''' </summary>
        ''' <param name="value">入力方法区分</param>
        ''' <returns>使用可否フラグ</returns>
        Public Shared Function GetYoteiUseFlg(ByVal value As String) As String
            If String.IsNullOrEmpty(value) Then
                Return "0"
            End If
            Select Case value
                Case InputType.PC
                    Return "1"
                Case InputType.CELLPHONE
                    Return "1"
            End Select
            Return "0"
        End Function

    End Class

End Namespace

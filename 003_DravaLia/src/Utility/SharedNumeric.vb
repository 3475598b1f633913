' Rounds Decimal values to a number of decimal places by scaling with 10 ^ digits, applying
' Math.Ceiling or Math.Floor, and scaling back. The sign picks which of the two is used: RoundUp
' moves away from zero, RoundDown toward zero, and RoundUpDown sends halves away from zero. A
' negative digits value rounds to tens, hundreds and so on: RoundUp(123, -1) gives 130.
Namespace Utility

    ''' <summary>
    '''   数値関係の共有マスターユーティリティ
    ''' </summary>
    Public Class SharedNumeric

#Region "  パブリックメソッド"

        ''' <summary>
        '''   EXCEL準拠の切り上げ処理を行います。
        ''' </summary>
        ''' <param name="value">対象数値</param>
        ''' <param name="digits">取得対象小数点以下桁数</param>
        ''' <returns>切り上げられた数値</returns>
        Public Shared Function RoundUp(value As Decimal,
                                       digits As Integer) As Decimal

            ' 　戻り値設定
            Dim retDec As Decimal
            ' 10 ^ digits is a Double that becomes a Decimal through its text. Digits of 15 or
            ' more, or -5 or less, print in exponent form, which Decimal.Parse rejects with a
            ' FormatException.
            Dim digs As Decimal = Decimal.Parse((10 ^ digits).ToString)

            ' 　切り上げ実行
            If value > 0 Then
                ' Example: 1.21 with digits 1 gives 12.1, whose ceiling is 13, so the result is
                ' 1.3. -1.21 takes the Floor branch, giving -13 and so -1.3. Zero falls to the
                ' Else branch and stays 0.
                retDec = Math.Ceiling(value * digs) / digs
            Else
                retDec = Math.Floor(value * digs) / digs
            End If

            Return retDec

        End Function

        ''' <summary>
        '''   EXCEL準拠の切り捨て処理を行います。
        ''' </summary>
        ''' <param name="value">対象数値</param>
        ''' <param name="digits">取得対象小数点以下桁数</param>
        ''' <returns>切り捨てされた数値</returns>
        Public Shared Function RoundDown(value As Decimal,
                                         digits As Integer) As Decimal

            ' ///////////////////////////////////////////////////////////////////
            '  戻り値設定
            ' ///////////////////////////////////////////////////////////////////
            Dim retDec As Decimal
            Dim digs As Decimal = Decimal.Parse((10 ^ digits).ToString)

            ' ///////////////////////////////////////////////////////////////////
            '  切り捨て実行
            ' ///////////////////////////////////////////////////////////////////
            If value > 0 Then
                ' Example: -1.29 with digits 1 gives Ceiling(-12.9) = -12, so the result is -1.2;
                ' positive values are floored the same way, toward zero.
                retDec = Math.Floor(value * digs) / digs
            Else
                retDec = Math.Ceiling(value * digs) / digs
            End If

            Return retDec

        End Function

        ''' <summary>
        '''   四捨五入処理を行います。
        ''' </summary>
        ''' <param name="value">対象数値</param>
        ''' <param name="digits">取得対象小数点以下桁数</param>
        ''' <returns>四捨五入された数値</returns>
        Public Shared Function RoundUpDown(value As Decimal,
                                           digits As Integer) As Decimal

            ' 　戻り値設定
            Dim retDec As Decimal
            Dim digs As Decimal = Decimal.Parse((10 ^ digits).ToString)

            ' 　四捨五入実行
            If value > 0 Then
                ' Example: 2.5 with digits 0 gives Floor(3.0) = 3, and -2.5 gives Ceiling(-3.0) =
                ' -3, so halves go away from zero rather than to even.
                retDec = Math.Floor(value * digs + 0.5D) / digs
            Else
                retDec = Math.Ceiling(value * digs - 0.5D) / digs
            End If

            Return retDec

        End Function

#End Region

    End Class

End Namespace

Namespace Utility

    ''' <summary>
    ''' プリンター関係の共有マスターユーティリティ
    ''' </summary>
    Public Class SharedPrinter

#Region "  パブリックメソッド"

        ''' <summary>
        ''' 印刷用プロパティの印刷用余白をX軸においてミリ単位で取得します。
        ''' </summary>
        ''' <param name="hardMarginX">印刷用プロパティの印刷用余白</param>
        ''' <returns>印刷用プロパティの印刷用余白X軸位置がセットされます</returns>
        Public Shared Function HardMarginXOfMM(hardMarginX As Single) As Integer

            ' 　戻り値設定
            Return CType(SharedNumeric.RoundUpDown(CType(hardMarginX * 0.254, Decimal), 0), Integer)

        End Function

        ''' <summary>
        ''' 印刷用プロパティの印刷用余白をX軸においてミリ単位で取得します。
        ''' </summary>
        ''' <param name="pArgs">印刷用イベント引数</param>
        ''' <returns>印刷用プロパティの印刷用余白X軸位置がセットされます</returns>
        Public Shared Function HardMarginXOfMM(pArgs As System.Drawing.Printing.PrintPageEventArgs) As Integer

            ' 　戻り値設定
            Return HardMarginXOfMM(pArgs.PageSettings.HardMarginX)

        End Function

        ''' <summary>
        ''' 印刷用プロパティの印刷用余白をY軸においてミリ単位で取得します。
        ''' </summary>
        ''' <param name="hardMarginX">印刷用プロパティの印刷用余白</param>
        ''' <returns>印刷用プロパティの印刷用余白Y軸位置がセットされます</returns>
        Public Shared Function HardMarginYOfMM(hardMarginX As Single) As Integer

            ' 　戻り値設定
            Return CType(SharedNumeric.RoundUpDown(CType(hardMarginX * 0.254, Decimal), 0), Integer)

        End Function

        ''' <summary>
        ''' 印刷用プロパティの印刷用余白をY軸においてミリ単位で取得します。
        ''' </summary>
        ''' <param name="pArgs">印刷用イベント引数</param>
        ''' <returns>印刷用プロパティの印刷用余白Y軸位置がセットされます</returns>
        Public Shared Function HardMarginYOfMM(pArgs As System.Drawing.Printing.PrintPageEventArgs) As Integer

            ' 　戻り値設定
            Return HardMarginYOfMM(pArgs.PageSettings.HardMarginY)

        End Function

#End Region

    End Class

End Namespace

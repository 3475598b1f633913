' Decides whether a requested delivery date can be met for a base-number service-level master row,
' and computes the earliest delivery date for such a row. Both methods take the day count from one
' character of the row's ServiceLevel string and add it to the shipping date. The position of that
' character is given by the first three digits of the sorting code. Each check writes its failure
' code and message before testing, so an early return reports the first check that failed; only a
' full pass ends with OK.
Imports DravaLia
Imports DravaLia.Exceptions
Imports DravaLia.Utility
Imports Norroto.SCat.DlvCo.Galdenex.Entity
Imports Norroto.SCat.DlvCo.Galdenex.Intfs
Namespace GaldenexService
    Public Class YPackMtrxChecker(Of dayType)

        Private _serviceLevel As YPackServiceLevel(Of dayType)
        Public Sub New(ByVal sLevel As YPackServiceLevel(Of dayType))
            MyBase.New()
            _serviceLevel = sLevel
        End Sub
        Public ReadOnly Property ServiceLevel() As YPackServiceLevel(Of dayType)
            Get
                Return _serviceLevel
            End Get
        End Property

        Public Function CanDelivery(Of listType As IYPackTimeEntity)(ByVal entity As IYPackMtrxEntity, ByVal skDate As String _
                                                       , ByVal oyDate As String, ByVal oyTime As String, ByVal siwakeCd As String) As CanDeliveryResultEntity(Of listType)
            Dim result As New CanDeliveryResultEntity(Of listType)

            ' An empty requested date returns a freshly constructed result before any master check
            ' runs, with none of the codes below set.
            If oyDate.Length = 0 Then
                Return result
            Else
                result.ResultCode = EnumType.CanDeliveryResultList.MasterNotFound
                result.ErrorMessage = ("ベースNO.別サービスレベルマスタに該当するデータが存在しません。")
            End If

            '出荷日より後に適用開始のマスタは対象外
            If Not entity.AcceptDate <= skDate Then
                Return result
            End If

            '当日配達サービス(フレックス)の場合は判定できない
            If entity.Kbn = "03" Then
                Return result
            End If

            result.ResultCode = EnumType.CanDeliveryResultList.DayNotFound
            result.ErrorMessage = ("配達可能日数の取得(変換)を行えませんでした。")

            ' Example: a sorting code starting "005" gives index 5, so the sixth character of
            ' ServiceLevel is the day count; a blank or non-numeric character leaves DayNotFound.
            Dim i As Integer = CInt(siwakeCd.Substring(0, 3))
            Dim day As String = entity.ServiceLevel.Substring(i, 1)
            If String.IsNullOrEmpty(Trim(day)) Then
                Return result
            End If

            Dim iDay As Integer
            If Not Integer.TryParse(day, iDay) Then
                Return result
            End If


            ' The earliest date is formatted yyyy/MM/dd so that the string comparisons below order
            ' dates correctly; the requested date must use the same format.
            Dim nextDay As DateTime = SharedDate.ConvertDate(skDate).AddDays(iDay)
            Dim hDate As String = nextDay.ToString("yyyy/MM/dd")

            result.DeliverySDate = hDate

            Dim tankSTime As String = String.Format("最短配達可能日時：{0} {1}。", result.DeliverySDate, result.DeliverySTime)
            result.ResultCode = EnumType.CanDeliveryResultList.DateOver
            result.ErrorMessage = ("最短で配達できる日付を超えています。" & tankSTime)

            ' Example with a day count of 2: a requested date before shipping date plus 2 stays
            ' DateOver, plus 3 through plus 8 passes, and later gets OdkDayOver; an equal date
            ' goes straight to OK.
            If hDate > oyDate Then
                '最短配達可能日付より前の為、返却値セット済みのResultを返却
                Return result
            ElseIf hDate < oyDate Then
                ' 6日間指定可能となっている
                result.ResultCode = EnumType.CanDeliveryResultList.OdkDayOver
                result.ErrorMessage = ("最短配達可能日から6日を越えたお届け予定日は設定出来ません。" & tankSTime)

                If oyDate > SharedDate.ConvertDate(skDate).AddDays(iDay + 6).ToString("yyyy/MM/dd") Then
                    Return result
                End If
            ElseIf hDate = oyDate Then
            End If

            result.ResultCode = EnumType.CanDeliveryResultList.OK
            result.ErrorMessage = ("")
            Return result
        End Function
        ''' <summary>
        ''' Runs the same master checks and day-count lookup as CanDelivery but has no requested
        ''' date to test, so any row that yields a numeric day count returns OK with DeliverySDate
        ''' set.
        ''' </summary>
        Public Function GetDelivery(Of listType As IYPackTimeEntity)(ByVal entity As IYPackMtrxEntity, ByVal skDate As String _
                                               , ByVal siwakeCd As String) As CanDeliveryResultEntity(Of listType)
            Dim result As New CanDeliveryResultEntity(Of listType)
            result.ResultCode = EnumType.CanDeliveryResultList.MasterNotFound
            result.ErrorMessage = ("ベースNO.別サービスレベルマスタに該当するデータが存在しません。")

            '出荷日より後に適用開始のマスタは対象外
            If Not entity.AcceptDate <= skDate Then
                Return result
            End If

            '当日配達サービス(フレックス)の場合は判定できない
            If entity.Kbn = "03" Then
                Return result
            End If

            result.ResultCode = EnumType.CanDeliveryResultList.DayNotFound
            result.ErrorMessage = "配達可能日数の取得を行えませんでした。"

            Dim i As Integer = CInt(siwakeCd.Substring(0, 3))
            Dim day As String = entity.ServiceLevel.Substring(i, 1)
            If String.IsNullOrEmpty(Trim(day)) Then
                Return result
            End If

            Dim iDay As Integer
            If Not Integer.TryParse(day, iDay) Then
                Return result
            End If


            Dim nextDay As DateTime = SharedDate.ConvertDate(skDate).AddDays(iDay)
            Dim hDate As String = nextDay.ToString("yyyy/MM/dd")

            result.DeliverySDate = hDate
            result.ResultCode = EnumType.CanDeliveryResultList.OK
            result.ErrorMessage = ("")
            Return result
        End Function

    End Class
End Namespace

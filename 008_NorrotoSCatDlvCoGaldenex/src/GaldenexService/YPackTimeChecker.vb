' Decides whether a requested delivery date and time slot can be met using the time-band
' service-level master, and computes the earliest delivery date. Both methods pick the master row
' in effect on the shipping date through YtcMasterPack.RaedTimeEntity and store it in the result.
' They then look up the row's ServiceLevel key in the YPackServiceLevel table given to the
' constructor and parse that value's text as a day count. Each step presets its failure code
' before testing, so an early return reports the first failed step.
Imports DravaLia
Imports DravaLia.Utility
Imports Norroto.SCat.DlvCo.Galdenex.Entity
Imports Norroto.SCat.DlvCo.Galdenex.Intfs
Namespace GaldenexService
    Public Class YPackTimeChecker(Of dayType)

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

        Public Function CanDelivery(Of listType As IYPackTimeEntity)(ByVal entitys As List(Of listType), ByVal skDate As String _
                                                       , ByVal oyDate As String, ByVal oyTime As String) As CanDeliveryResultEntity(Of listType)
            Dim result As New CanDeliveryResultEntity(Of listType)

            If oyDate.Length = 0 Then
                Return result
            Else
                result.ResultCode = EnumType.CanDeliveryResultList.MasterNotFound
                result.ErrorMessage = "時間帯判別サービスレベルマスタに該当するデータが存在しません。"
            End If

            ' The row chosen is the one with the latest AcceptDate not after the shipping date;
            ' with no such row the result keeps MasterNotFound.
            Dim timeEntity As listType = YtcMasterPack.RaedTimeEntity(Of listType)(entitys, skDate)
            If timeEntity Is Nothing Then
                Return result
            Else
                result.TimeEntity = timeEntity
            End If


            result.ResultCode = EnumType.CanDeliveryResultList.DayNotFound
            result.ErrorMessage = "配達可能日数の取得(変換)を行えませんでした。"

            Dim day As dayType
            If Not _serviceLevel.IsDay(timeEntity.ServiceLevel) Then
                Return result
            Else
                day = _serviceLevel.GetDay(timeEntity.ServiceLevel)
            End If

            Dim iDay As Integer
            ' The day value is generic, so it goes through ToString and Integer.TryParse; a value
            ' whose text is not an integer leaves DayNotFound.
            If Not Integer.TryParse(day.ToString(), iDay) Then
                Return result
            End If


            Dim nextDay As DateTime = SharedDate.ConvertDate(skDate).AddDays(iDay)
            Dim hDate As String = nextDay.ToString("yyyy/MM/dd")

            result.DeliverySDate = hDate

            Dim tankSTime As String = String.Format("最短配達可能日時：{0} {1}。", result.DeliverySDate, result.DeliverySTime)

            result.ResultCode = EnumType.CanDeliveryResultList.DateOver
            result.ErrorMessage = ("最短で配達できる日付を超えています。" & tankSTime)

            ' With a day count of 3, a requested date from shipping date plus 3 through plus 9 can
            ' pass; earlier dates return DateOver and later ones OdkDayOver.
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
            Else

                ' The time slot is checked only when the requested date is the earliest date;
                ' later dates within the window pass with any time.
                If hDate = oyDate Then
                    result.ResultCode = EnumType.CanDeliveryResultList.TimeSelected
                    result.ErrorMessage = ("時間帯の指定は行えません。" & tankSTime)
                    '最短指定なしの場合、時間帯の指定がある場合はＮＧ
                    If timeEntity.DeliveryTimes = "99" AndAlso oyTime <> "" Then
                        Return result
                    End If
                    result.ResultCode = EnumType.CanDeliveryResultList.TimeOver
                    result.ErrorMessage = ("最短で配達できる時間帯指定を超えています。" & tankSTime)
                    '最短の時間指定より早い時間を指定の場合はＮＧ
                    If oyTime <> "" AndAlso timeEntity.DeliveryTimes > oyTime Then
                        Return result
                    End If
                End If

            End If

            result.ResultCode = EnumType.CanDeliveryResultList.OK
            result.ErrorMessage = ("")
            Return result
        End Function
        ''' <summary>
        ''' Returns OK with the earliest date whenever a row and a numeric day count are found; no
        ''' requested date or time is checked.
        ''' </summary>
        Public Function GetDelivery(Of listType As IYPackTimeEntity)(ByVal entitys As List(Of listType), ByVal skDate As String) As CanDeliveryResultEntity(Of listType)
            Dim result As New CanDeliveryResultEntity(Of listType)
            result.ResultCode = EnumType.CanDeliveryResultList.MasterNotFound
            result.ErrorMessage = "時間帯判別サービスレベルマスタに該当するデータが存在しません。"

            Dim timeEntity As listType = YtcMasterPack.RaedTimeEntity(Of listType)(entitys, skDate)
            If timeEntity Is Nothing Then
                Return result
            Else
                result.TimeEntity = timeEntity
            End If

            result.ResultCode = EnumType.CanDeliveryResultList.DayNotFound
            result.ErrorMessage = "配達可能日数の取得を行えませんでした。"

            Dim day As dayType
            If Not _serviceLevel.IsDay(timeEntity.ServiceLevel) Then
                Return result
            Else
                day = _serviceLevel.GetDay(timeEntity.ServiceLevel)
            End If

            Dim iDay As Integer
            If Not Integer.TryParse(day.ToString(), iDay) Then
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

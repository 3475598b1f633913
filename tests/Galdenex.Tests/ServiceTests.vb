Imports Norroto.SCat.DlvCo.Galdenex.Entity
Imports Norroto.SCat.DlvCo.Galdenex.EnumType
Imports Norroto.SCat.DlvCo.Galdenex.GaldenexService
Imports Norroto.SCat.DlvCo.Galdenex.Intfs
Imports Xunit

''' <summary>Master rows as a caller hands them in.</summary>
Public Class TimeRow
    Implements IYPackTimeEntity, IYPackMtrxEntity, IYPackPostEntity
    Public Property HtBaseNo As String Implements IYPackTimeEntity.HtBaseNo, IYPackMtrxEntity.HtBaseNo
    Public Property SiwakeCodeTq As String Implements IYPackTimeEntity.SiwakeCodeTq, IYPackPostEntity.SiwakeCodeTq
    Public Property SiwakeCodeMl As String Implements IYPackPostEntity.SiwakeCodeMl
    Public Property ServiceLevel As String Implements IYPackTimeEntity.ServiceLevel, IYPackMtrxEntity.ServiceLevel
    Public Property DeliveryTimes As String Implements IYPackTimeEntity.DeliveryTimes
    Public Property AcceptDate As String Implements IYPackTimeEntity.AcceptDate, IYPackMtrxEntity.AcceptDate, IYPackPostEntity.AcceptDate
    Public Property Kbn As String Implements IYPackTimeEntity.Kbn, IYPackMtrxEntity.Kbn, IYPackPostEntity.Kbn
    Public Property Filler As String Implements IYPackTimeEntity.Filler, IYPackMtrxEntity.Filler, IYPackPostEntity.Filler
    Public Property CreateDate As String Implements IYPackTimeEntity.CreateDate, IYPackMtrxEntity.CreateDate, IYPackPostEntity.CreateDate
    Public Property RecordKbn As String Implements IYPackPostEntity.RecordKbn
    Public Property KeyCode As String Implements IYPackPostEntity.KeyCode
End Class

Public Class ServiceTests

    Private Shared Function Levels() As YPackServiceLevel(Of Integer)
        Dim sl As New YPackServiceLevel(Of Integer)
        sl.AddServiceLevel("A", 1)
        Return sl
    End Function

    <Fact>
    Public Sub TimeChecker_JudgesDateAndSlot()
        Dim rows As New List(Of TimeRow) From {New TimeRow With {.AcceptDate = "2024/01/01", .ServiceLevel = "A", .DeliveryTimes = "14"}}
        Dim chk As New YPackTimeChecker(Of Integer)(Levels())
        Dim ok = chk.CanDelivery(rows, "2024/04/10", "2024/04/11", "16")
        Assert.Equal(CanDeliveryResultList.OK, ok.ResultCode)
        Assert.Equal("2024/04/11", ok.DeliverySDate)
        Assert.Equal("14時以降", ok.DeliverySTime)
        Assert.Equal(CanDeliveryResultList.DateOver, chk.CanDelivery(rows, "2024/04/10", "2024/04/10", "").ResultCode)
        Assert.Equal(CanDeliveryResultList.OK, chk.CanDelivery(rows, "2024/04/10", "2024/04/17", "08").ResultCode)
        Assert.Equal(CanDeliveryResultList.OdkDayOver, chk.CanDelivery(rows, "2024/04/10", "2024/04/18", "").ResultCode)
        Assert.Equal(CanDeliveryResultList.TimeOver, chk.CanDelivery(rows, "2024/04/10", "2024/04/11", "12").ResultCode)
        Assert.Equal(CanDeliveryResultList.MasterNotFound, chk.CanDelivery(rows, "2023/12/31", "2024/01/02", "").ResultCode)
        Assert.Equal("2024/04/11", chk.GetDelivery(rows, "2024/04/10").DeliverySDate)
    End Sub

    <Fact>
    Public Sub MtrxChecker_ReadsDaysFromServiceLevel()
        Dim row As New TimeRow With {.AcceptDate = "2024/01/01", .ServiceLevel = "1 2", .Kbn = "01"}
        Dim chk As New YPackMtrxChecker(Of Integer)(Levels())
        Dim ok = chk.CanDelivery(Of TimeRow)(row, "2024/04/10", "2024/04/12", "", "0021234")
        Assert.Equal(CanDeliveryResultList.OK, ok.ResultCode)
        Assert.Equal("2024/04/12", ok.DeliverySDate)
        Assert.Equal(CanDeliveryResultList.OdkDayOver, chk.CanDelivery(Of TimeRow)(row, "2024/04/10", "2024/04/19", "", "0021234").ResultCode)
        Assert.Equal(CanDeliveryResultList.DayNotFound, chk.CanDelivery(Of TimeRow)(row, "2024/04/10", "2024/04/12", "", "0011234").ResultCode)
        Assert.Equal("2024/04/11", chk.GetDelivery(Of TimeRow)(row, "2024/04/10", "0001234").DeliverySDate)
        row.Kbn = "03"
        Assert.Equal(CanDeliveryResultList.MasterNotFound, chk.GetDelivery(Of TimeRow)(row, "2024/04/10", "0001234").ResultCode)
    End Sub

    <Fact>
    Public Sub ServiceLevel_DaysAndUnknownKey()
        Dim sl = Levels()
        Assert.Equal(1, sl.GetDay("A"))
        Assert.Equal(9, sl.GetDay("B", 9))
        Assert.Throws(Of DravaLia.Exceptions.BaseException)(Function() sl.GetDay("B"))
    End Sub

    <Fact>
    Public Sub MasterPack_PicksRowForDate()
        Dim rows As New List(Of TimeRow) From {
            New TimeRow With {.AcceptDate = "2024/01/01", .SiwakeCodeTq = "0222222", .SiwakeCodeMl = "M2"},
            New TimeRow With {.AcceptDate = "2023/01/01", .SiwakeCodeTq = "0111111", .SiwakeCodeMl = "M1"},
            New TimeRow With {.AcceptDate = "2025/01/01", .SiwakeCodeTq = "0333333", .SiwakeCodeMl = "M3"}}
        ' The row in effect is the one with the latest AcceptDate on or before the date.
        Assert.Same(rows(0), YtcMasterPack.RaedPostEntity(rows, "2024/06/01"))
        Assert.Equal("0222222", YtcMasterPack.RaedPostSiwakeCodeTq(rows, "2024/06/01"))
        Assert.Equal("M2", YtcMasterPack.RaedPostSiwakeCodeMl(rows, "2024/06/01"))
        Assert.Equal("", YtcMasterPack.RaedPostSiwakeCodeTq(rows, "2022/12/31"))
        Assert.Null(YtcMasterPack.RaedTimeEntity(New List(Of TimeRow), "2024/06/01"))
    End Sub

    <Fact>
    Public Sub TQManager_CheckDigitsAndNumbers()
        Assert.Equal("000000000103", YtcTQManager.AddTQCheckDigit("00000000010"))
        Assert.True(YtcTQManager.IsTQCheckDigit("0000-0000-0103"))
        Assert.False(YtcTQManager.IsTQCheckDigit("000000000104"))
        Assert.Equal("0000-0000-0114", YtcTQManager.NextTQNumber("000000000103", True))
        Assert.Equal("000000000092", YtcTQManager.BackTQNumber("0000-0000-0103", False))
        Assert.Throws(Of DravaLia.Exceptions.BaseException)(Function() YtcTQManager.MoveTQNumber("000000000001", False, -1D))
        Assert.Throws(Of DravaLia.Exceptions.BaseException)(Function() YtcTQManager.CreateTQCheckDigit("1234"))
        Assert.Equal("0000-0000-0103", YtcTQManager.FormatTQNumber("000000000103"))

        Dim ranges As New List(Of TQRangeEntity) From {
            New TQRangeEntity With {.MeisaiSeq = 1, .StartNumber = "00000000010", .EndNumber = "00000000011"},
            New TQRangeEntity With {.MeisaiSeq = 2, .StartNumber = "00000000020", .EndNumber = "00000000021"}}
        Dim rotated As Boolean = False
        Assert.Equal({"000000000206", "000000000210", "000000000103", "000000000114"},
                     YtcTQManager.RangeTQNumberEx(ranges, "000000000114", 4, False, rotated).ToArray())
        Assert.True(rotated)
        rotated = False
        Assert.Equal("0000-0000-0103", YtcTQManager.NextTQNumber(ranges, "000000000500", True, rotated))
        Assert.False(rotated)
    End Sub

    <Fact>
    Public Sub TQManager_SwkCodes()
        Assert.Equal("5", YtcTQManager.CreateSwkCheckDigit("1234567"))
        Assert.Equal("12345675", YtcTQManager.AddSwkCheckDigit("1234567", False))
        Assert.Equal("a12345675a", YtcTQManager.AddSwkCheckDigit("1234567", True))
        Assert.Throws(Of DravaLia.Exceptions.BaseException)(Function() YtcTQManager.AddSwkCheckDigit("12A4567", False))
        Assert.Equal("12-34-56", YtcTQManager.FormatSwkNumber("0123456"))
        Assert.Equal("123-45-67", YtcTQManager.FormatSwkNumber("1234567"))
        Assert.Equal("34", YtcTQManager.FormatSwkKoNumber("0123456"))
    End Sub

End Class

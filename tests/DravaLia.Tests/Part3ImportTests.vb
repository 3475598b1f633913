Imports System.IO
Imports System.Text
Imports ClosedXML.Excel
Imports DravaLia.Entity
Imports DravaLia.Errors
Imports DravaLia.IO
Imports Xunit

Public Class Part3CsvEntity
    Inherits ImportDataCsvEntityBase
    Public Property Code As String
    Public Property Name As String
    Public Property Qty As String
End Class

Public Class Part3ExcelEntity
    Inherits ImportDataExcelEntityBase
    Public Property Code As String
    Public Property Name As String
End Class

Public Class Part3ImportTests

    Private Shared Function TempFile(ext As String) As String
        Return Path.Combine(Path.GetTempPath(), "part3_" & Guid.NewGuid().ToString("N") & ext)
    End Function

    Private Shared Function WriteCsv(ParamArray lines As String()) As String
        Dim f As String = TempFile(".csv")
        File.WriteAllText(f, String.Join(vbCrLf, lines) & vbCrLf, Encoding.GetEncoding("shift_jis"))
        Return f
    End Function

    Private Shared Function Field(name As String, view As String, Optional check As ImportDataField.ErrorCheckTypeList = ImportDataField.ErrorCheckTypeList.AnyChar) As ImportDataField
        Return New ImportDataField With {.FieldName = name, .ViewName = view, .ErrorCheckType = check}
    End Function

    <Fact>
    Public Sub CsvGoodRowsAreReadWithTrimAndHeaderSkipped()
        Dim setting As New ImportDataSetting With {.FieldsTrim = ImportDataSetting.FieldTrimType.EditTrimEntityOnly}
        setting.Fields.Add(Field("Code", "コード", ImportDataField.ErrorCheckTypeList.Number))
        setting.Fields.Add(Field("Name", "名称"))
        setting.Fields(1).FieldTrim = ImportDataSetting.FieldTrimType.AllTrimEntity
        setting.Fields.Add(Field("Qty", "数量", ImportDataField.ErrorCheckTypeList.Numeric))
        setting.Fields(2).MaxNumericSeisu = 5
        Dim f As String = WriteCsv("コード,名称,数量", " 1 ,　山田 ,10", "2,""佐藤,花子"",3")
        Using reader As New ImportCsvReader(Of Part3CsvEntity)(setting)
            AddHandler reader.CsvDataReading, Sub(s, e) e.IsSkipRow = (e.ReadRowNo = 1)
            reader.Open(f)
            Assert.False(reader.IsError())
            Assert.Equal(3, reader.ReadRows)
            Assert.Equal(2, reader.ReadEnableRows)
            Assert.True(reader(1).IsSkipRow)
            Assert.Equal(" 1 ", reader(2).Code)
            Assert.Equal("1", reader.EntityEdit(2).Code)
            Assert.Equal("山田", reader(2).Name)
            Assert.Equal("山田", reader.EntityEdit(2).Name)
            Assert.Equal("佐藤,花子", reader(3).Name)
            Assert.Equal("3", reader(3).Qty)
        End Using
        File.Delete(f)
    End Sub

    <Fact>
    Public Sub CsvErrorsNameRowAndField()
        Dim setting As New ImportDataSetting
        setting.Fields.Add(Field("Code", "コード", ImportDataField.ErrorCheckTypeList.Number))
        setting.Fields(0).IsMustInput = True
        setting.Fields.Add(Field("Name", "名称"))
        setting.Fields(1).MaxLength = 5
        setting.Fields(1).IsLengthSJis = True
        setting.Fields.Add(Field("Qty", "数量", ImportDataField.ErrorCheckTypeList.Numeric))
        setting.Fields(2).MaxNumericSeisu = 5
        Dim f As String = WriteCsv(",ab,1", "2,あいう,1", "3,ab,x", "4,ab", "5,abcde,2")
        Using reader As New ImportCsvReader(Of Part3CsvEntity)(setting)
            reader.Open(f)
            Dim errs As List(Of InputErrorInfoImport) = reader.GetErrorList()
            Assert.Equal({"1:Code:Field", "2:Name:Field", "3:Qty:Field", "4::Row"},
                         errs.Select(Function(x) x.ErrorRowNo & ":" & x.ErrorFieldKey & ":" & x.ErrorType.ToString).ToArray)
            Assert.Equal("( コード ) " & setting.ErrorMsg.ErrMsgMustInput, errs(0).ToString(vbCrLf))
            Assert.Contains("5 Byte", errs(1).ToString(vbCrLf))
            Assert.Equal("数量", errs(2).ErrorTitle)
            Assert.Equal("( 行 ) " & setting.ErrorMsg.ErrMsgFieldCountUnder.Replace("$param1$", "3"), errs(3).ToString(vbCrLf))
            Assert.Equal(ImportDataCsvEntityBase.RecordReadStatusList.CountUnder, reader(4).RecordReadStatus)
            Assert.True(reader(4).IsErrorRow)
            Assert.True(reader.IsErrorField(2, "Name"))
            Assert.False(reader.IsErrorRow(5))
            Assert.Equal("abcde", reader(5).Name)
        End Using
        File.Delete(f)
    End Sub

    <Fact>
    Public Sub ExcelSheetIsReadByNameAndNamesListed()
        Dim f As String = TempFile(".xlsx")
        Using book As New XLWorkbook()
            book.Worksheets.Add("Cover").Cell(1, 1).Value = "x"
            Dim ws As IXLWorksheet = book.Worksheets.Add("Data")
            ws.Cell(1, 1).Value = "A1" : ws.Cell(1, 2).Value = " 山田 "
            ws.Cell(2, 1).Value = 2 : ws.Cell(2, 2).Value = "佐藤"
            ws.Cell(4, 1).Value = "after blank row"
            book.SaveAs(f)
        End Using
        Dim setting As New ImportDataSetting
        setting.Fields.Add(Field("Code", "コード"))
        setting.Fields(0).IsMustInput = True
        setting.Fields.Add(Field("Name", "名称"))
        setting.Fields(1).FieldTrim = ImportDataSetting.FieldTrimType.EditTrimEntityOnly
        Using reader As New ImportExcelReader(Of Part3ExcelEntity)(setting)
            Assert.Equal({"Cover", "Data"}, reader.GetWorksheetNames(f).ToArray)
            AddHandler reader.ExcelDataReading, Sub(s, e) e.IsReadEnd = (e.EntityForImport.Code = "")
            reader.Open(f, "Data")
            Assert.Equal(4, reader.MaxSheetRows)
            Assert.False(reader.IsError())
            Assert.Equal(2, reader.ReadRows)
            Assert.Equal(" 山田 ", reader(1).Name)
            Assert.Equal("山田", reader.EntityEdit(1).Name)
            Assert.Equal("2", reader(2).Code)
            Assert.Equal(2, reader(2).ReadRowNo)
            Dim ex As Exception = Assert.Throws(Of Exception)(Sub() reader.Open(f, "Nothere"))
            Assert.Contains("[ Nothere ]", ex.Message)
        End Using
        File.Delete(f)
    End Sub

End Class

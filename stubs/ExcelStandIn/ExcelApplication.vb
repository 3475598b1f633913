' Stand-in for Microsoft Excel's automation object (ProgID "Excel.Application"), which can't be had here.
' VB's CreateObject("Excel.Application") finds it by its ProgId. It offers only the members that
' DravaLia's IO/ImportExcelReader.vb calls and reads real .xlsx files through ClosedXML.
Imports System.Runtime.InteropServices
Imports ClosedXML.Excel

<ProgId("Excel.Application")>
Public Class ExcelApplication

    Public ReadOnly Property Workbooks As New Workbooks

    Public Sub Quit()
        For Each book As Workbook In Workbooks.Opened.ToArray()
            book.Close(False)
        Next
    End Sub

End Class

Public Class Workbooks

    Friend ReadOnly Opened As New List(Of Workbook)

    Public Function Open(fileName As String) As Workbook
        Dim book As New Workbook(Me, New XLWorkbook(fileName))
        Opened.Add(book)
        Return book
    End Function

End Class

Public Class Workbook

    Private ReadOnly _owner As Workbooks
    Private ReadOnly _book As XLWorkbook

    Friend Sub New(owner As Workbooks, book As XLWorkbook)
        _owner = owner
        _book = book
        Worksheets = New Sheets(book)
    End Sub

    Public ReadOnly Property Worksheets As Sheets

    ''' <summary>Nothing is ever written back, so saveChanges is not used.</summary>
    Public Sub Close(saveChanges As Boolean)
        _owner.Opened.Remove(Me)
        _book.Dispose()
    End Sub

End Class

Public Class Sheets

    Private ReadOnly _book As XLWorkbook

    Friend Sub New(book As XLWorkbook)
        _book = book
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return _book.Worksheets.Count
        End Get
    End Property

    ''' <summary>index is 1-based, in sheet order.</summary>
    Public Function Item(index As Integer) As Worksheet
        Return New Worksheet(_book.Worksheet(index))
    End Function

End Class

Public Class Worksheet

    Private ReadOnly _sheet As IXLWorksheet

    Friend Sub New(sheet As IXLWorksheet)
        _sheet = sheet
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return _sheet.Name
        End Get
    End Property

    ''' <summary>The cells from the first to the last used row and column; A1 on an empty sheet.</summary>
    Public ReadOnly Property UsedRange As Range
        Get
            Dim used As IXLRange = _sheet.RangeUsed()
            If used Is Nothing Then Return New Range(_sheet, 1, 1, 1, 1)
            Return New Range(_sheet, used.RangeAddress.FirstAddress.RowNumber, used.RangeAddress.FirstAddress.ColumnNumber,
                             used.RangeAddress.LastAddress.RowNumber, used.RangeAddress.LastAddress.ColumnNumber)
        End Get
    End Property

    Public Function Cells(row As Integer, column As Integer) As Range
        Return New Range(_sheet, row, column, row, column)
    End Function

    Public Function Range(cell1 As Range, cell2 As Range) As Range
        Return New Range(_sheet, Math.Min(cell1.Row1, cell2.Row1), Math.Min(cell1.Col1, cell2.Col1),
                         Math.Max(cell1.Row2, cell2.Row2), Math.Max(cell1.Col2, cell2.Col2))
    End Function

End Class

Public Class Rows

    Friend Sub New(count As Integer)
        Me.Count = count
    End Sub

    Public ReadOnly Property Count As Integer

End Class

Public Class Range

    Private ReadOnly _sheet As IXLWorksheet
    Friend ReadOnly Row1, Col1, Row2, Col2 As Integer

    Friend Sub New(sheet As IXLWorksheet, row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer)
        _sheet = sheet
        Me.Row1 = row1 : Me.Col1 = col1 : Me.Row2 = row2 : Me.Col2 = col2
    End Sub

    ''' <summary>The number of the range's first row.</summary>
    Public ReadOnly Property Row As Integer
        Get
            Return Row1
        End Get
    End Property

    Public ReadOnly Property Rows As Rows
        Get
            Return New Rows(Row2 - Row1 + 1)
        End Get
    End Property

    ''' <summary>
    ''' The cell values as an array indexed from 1 (rows, columns): Double, String, Boolean or Date;
    ''' Nothing for an empty cell.
    ''' </summary>
    Public ReadOnly Property Value As Object
        Get
            Dim values As Array = Array.CreateInstance(GetType(Object), New Integer() {Row2 - Row1 + 1, Col2 - Col1 + 1}, New Integer() {1, 1})
            For Each cell As IXLCell In _sheet.Range(Row1, Col1, Row2, Col2).CellsUsed()
                Dim v As XLCellValue = cell.Value
                Dim o As Object
                Select Case v.Type
                    Case XLDataType.Blank : o = Nothing
                    Case XLDataType.Number : o = v.GetNumber()
                    Case XLDataType.Text : o = v.GetText()
                    Case XLDataType.Boolean : o = v.GetBoolean()
                    Case XLDataType.DateTime : o = v.GetDateTime()
                    Case Else : o = v.ToString()
                End Select
                values.SetValue(o, cell.Address.RowNumber - Row1 + 1, cell.Address.ColumnNumber - Col1 + 1)
            Next
            Return values
        End Get
    End Property

End Class

' Reads one named worksheet of an Excel workbook through late-bound COM automation and turns each
' row into two entity instances filled from the same cells: one is the import value and one is the
' edit value, after FieldTrim. Open starts Excel, opens the workbook, finds the sheet, measures
' its last used row, then fetches rows in blocks of ReadLines rows as value arrays. All COM
' references live in shared fields, and DisposeCom releases them whether reading succeeds or
' throws. For each row, ExcelDataReading fires first and can stop the read. Otherwise the row is
' handed on through OnReadDataEvents.
Imports DravaLia.Entity
Imports DravaLia.Forms
Imports DravaLia.Utility

Namespace IO
Public Class ImportExcelReader(Of readEntity As ImportDataExcelEntityBase)
    Inherits ImportDataReader(Of readEntity)

    Public Event ExcelDataReading(sender As Object, e As ExcelDataReadingEventArgs(Of readEntity))

    ''' <summary>
    ''' Last used sheet row, set by SetMaxSheetRows. It stays 0 until Open has measured a sheet.
    ''' </summary>
    Private _maxSheetRows As Integer = 0
    ''' <summary>
    ''' Rows fetched per Range.Value call. Larger blocks mean fewer COM calls but bigger in-memory
    ''' arrays.
    ''' </summary>
    Private _readLines As Integer = 5000
    ''' <summary>
    ''' Late-bound references, so members resolve at run time. They are fields so that DisposeCom
    ''' can release them from Open, GetWorksheetNames or Dispose.
    ''' </summary>
    Private _excelApplication As Object = Nothing
    Private _excelWorkbooks As Object = Nothing
    Private _excelWorkbook As Object = Nothing
    Private _excelWorksheets As Object = Nothing
    Private _excelWorksheet As Object = Nothing

    Public Sub New(setting As ImportDataSetting)
        MyBase.New(setting)
    End Sub

    Public ReadOnly Property MaxSheetRows() As Integer
        Get
            Return _maxSheetRows
        End Get
    End Property

    Public Property ReadLines() As Integer
        Get
            Return _readLines
        End Get
        Set(ByVal Value As Integer)
            _readLines = Value
        End Set
    End Property

    Public Sub Open(fpath As String, sheetName As String)

        Me.InitRead()

        Try
            ' Starts a new Excel instance. The Finally below quits it even if opening the file or
            ' finding the sheet throws.
            _excelApplication = CreateObject("Excel.Application")
            _excelWorkbooks = _excelApplication.Workbooks
            _excelWorkbook = _excelWorkbooks.Open(fpath)
            _excelWorksheets = _excelWorkbook.Worksheets
            ' Order matters: the sheet must be chosen before its rows are measured, and the row
            ' count must be known before blocks are read.
            SetReadWorksheet(sheetName)
            Call SetMaxSheetRows()
            Call SetCellsEntity()
        Finally
            ' Every row has been read by now, so Excel is closed as soon as Open returns and
            ' callers never hold it open.
            DisposeCom()
        End Try

    End Sub

    ''' <summary>
    ''' Opens the workbook only to collect sheet names in COM index order, starting at 1. It uses
    ''' the same fields as Open and releases them at the end.
    ''' </summary>
    Public Function GetWorksheetNames(fpath As String) As List(Of String)

        Dim listWorksheetNames As New List(Of String)

        Try
            _excelApplication = CreateObject("Excel.Application")
            _excelWorkbooks = _excelApplication.Workbooks
            _excelWorkbook = _excelWorkbooks.Open(fpath)
            _excelWorksheets = _excelWorkbook.Worksheets

            Dim readWorksheet As Object = Nothing
            Try
                For idxSheetNo As Integer = 1 To _excelWorksheets.Count
                    readWorksheet = _excelWorksheets.Item(idxSheetNo)
                    Dim readWorksheetName As String = readWorksheet.Name
                    ' Each sheet object is released right after its name is read, so only one is
                    ' held at a time. The Finally catches the one left over if Name throws.
                    DisposeComObject(readWorksheet)
                    listWorksheetNames.Add(readWorksheetName)
                Next
            Finally
                DisposeComObject(readWorksheet)
            End Try

        Finally
            DisposeCom()
        End Try

        Return listWorksheetNames
    End Function

    Public Overrides Sub Dispose()
        ' The Finally makes sure the base Dispose still runs if releasing Excel throws.
        Try
            Me.DisposeCom()
        Finally
            MyBase.Dispose()
        End Try
    End Sub

    Public Sub DisposeCom()
        DisposeComObject(_excelWorksheet)
        DisposeComObject(_excelWorksheets)
        ' Close(False) discards changes without a save prompt. Each step is skipped when its
        ' object was never created, and DisposeComObject clears every field, so a second
        ' DisposeCom call does nothing.
        If _excelWorkbook IsNot Nothing Then
            _excelWorkbook.Close(False)
        End If
        DisposeComObject(_excelWorkbook)
        DisposeComObject(_excelWorkbooks)
        If _excelApplication IsNot Nothing Then
            _excelApplication.Quit()
        End If
        DisposeComObject(_excelApplication)
    End Sub

    ''' <summary>
    ''' Releases until the runtime reference count reaches zero, so no leftover wrapper keeps Excel
    ''' alive. ByRef lets the Finally clear the caller's variable, and non-COM objects are only
    ''' cleared.
    ''' </summary>
    Private Sub DisposeComObject(ByRef releaseCom As Object)

        If releaseCom Is Nothing Then
            Return
        End If
        Try
            If Runtime.InteropServices.Marshal.IsComObject(releaseCom) = False Then
                Return
            End If

            Dim retInt As Integer = 0
            Do
                retInt = System.Runtime.InteropServices.Marshal.ReleaseComObject(releaseCom)
            Loop While retInt > 0

        Finally
            releaseCom = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Compares names with the = operator. The match takes a fresh Item reference for
    ''' _excelWorksheet because the loop copy has already been released.
    ''' </summary>
    Private Sub SetReadWorksheet(readSName As String)

        Dim readWorksheet As Object = Nothing
        Try
            For idxSheetNo As Integer = 1 To _excelWorksheets.Count
                readWorksheet = _excelWorksheets.Item(idxSheetNo)
                Dim readWorksheetName As String = readWorksheet.Name
                DisposeComObject(readWorksheet)

                If readWorksheetName = readSName Then
                    _excelWorksheet = _excelWorksheets.Item(idxSheetNo)
                    Return
                End If
            Next
        Finally
            DisposeComObject(readWorksheet)
        End Try

        ' Reached only when no sheet name matched.
        Throw New Exception("指定されたエクセルシート名 [ " & readSName & " ] が存在しません。")

    End Sub

    ''' <summary>
    ''' For a used range starting at row 3 with 10 rows, _maxSheetRows becomes 12. Rows 1 and 2 are
    ''' still read later as blank rows, because reading always starts at row 1.
    ''' </summary>
    Private Sub SetMaxSheetRows()
        Dim excelRows As Object = Nothing
        Dim usedRange As Object = Nothing
        Try
            usedRange = _excelWorksheet.UsedRange
            excelRows = usedRange.Rows
            ' The last used row is the first used row plus the used row count, less one.
            _maxSheetRows = usedRange.Row + excelRows.Count - 1
        Finally
            DisposeComObject(excelRows)
            DisposeComObject(usedRange)
        End Try
    End Sub

    ''' <summary>
    ''' Blocks are traced like this for _maxSheetRows 12000 and _readLines 5000: rows 1-5000,
    ''' 5001-10000, then 10001-12000, after which endRow &gt;= _maxSheetRows exits. With
    ''' _maxSheetRows 0, the first check exits and nothing is read.
    ''' </summary>
    Private Sub SetCellsEntity()

        Dim startRow As Integer = 0
        Dim endRow As Integer = 0
        Dim rowNo As Integer = 0

        ' Properties are indexed by field position, so index fldNo - 1 must line up with
        ' FieldSettingCtrl.Fields.
        Dim entPropInfos As List(Of Reflection.PropertyInfo) = Me.GetEntityPropertyInfoIndex

        Do While _maxSheetRows >= startRow
            If endRow >= _maxSheetRows Then
                Exit Do
            End If
            startRow = endRow + 1:  endRow = endRow + _readLines
            If endRow > _maxSheetRows Then
                endRow = _maxSheetRows
            End If

            Using startCell As New ReleaseCom(_excelWorksheet.Cells(startRow, 1))
                ' Columns run from 1 to the field count, so fields map to columns by position, and
                ' fillers take a column too.
                Using endCell As New ReleaseCom(_excelWorksheet.Cells(endRow, Me.FieldSettingCtrl.Fields.Count))
                    Using _myRange As New ReleaseCom(_excelWorksheet.Range(startCell.Com, endCell.Com))
                        ' The array is 1-based in both dimensions, indexed as (row, column).
                        Dim readColValues(,) As Object = _myRange.Com.Value
                        For rowIdx As Integer = 1 To UBound(readColValues, 1)
                            ' rowNo counts on across blocks, and since reading starts at row 1 it
                            ' equals the sheet row number.
                            rowNo = rowNo + 1

                            ' Two separate instances are made so the import copy and the edit copy
                            ' can hold different values.
                            Dim rVal As Object = Activator.CreateInstance(GetType(readEntity))
                            Dim rEdit As Object = Activator.CreateInstance(GetType(readEntity))
                            Dim rEnts As New List(Of Object)
                            rEnts.Add(rVal):  rEnts.Add(rEdit)
                            For Each ent As ImportDataExcelEntityBase In rEnts
                                ent.ReadRowNo = rowNo
                            Next

                            For fldNo As Integer = 1 To Me.FieldSettingCtrl.Fields.Count
                                Dim fInst As ImportDataField = Me.FieldSettingCtrl.Fields(fldNo - 1)
                                ' A filler leaves the property at its default on both entities but
                                ' still uses up its column.
                                If fInst.IsFiller Then Continue For
                                Dim rv As String = ""
                                ' Empty cells come back as Nothing and become an empty string.
                                If readColValues(rowIdx, fldNo) IsNot Nothing Then
                                    rv = readColValues(rowIdx, fldNo).ToString
                                End If
                                Dim re As String = rv

                                FieldTrim(fInst.FieldTrim, rv, re)

                                entPropInfos(fldNo - 1).SetValue(rVal, rv, Nothing)
                                entPropInfos(fldNo - 1).SetValue(rEdit, re, Nothing)

                            Next

                            Dim eventExcelData As New ExcelDataReadingEventArgs(Of readEntity)
                            eventExcelData.ReadRowNo = rowNo
                            eventExcelData.EntityForImport = rVal
                            RaiseEvent ExcelDataReading(Me, eventExcelData)
                            ' A handler that sets IsReadEnd stops the whole read before this row
                            ' is passed on. The Using blocks still release the COM ranges.
                            If eventExcelData.IsReadEnd Then
                                Return
                            End If

                            Dim readDataEventArgs As New ReadDataEntityWroteEventArgs(Of readEntity)
                            readDataEventArgs.ReadRowNo = rowNo
                            readDataEventArgs.EntityForImport = rVal
                            readDataEventArgs.EntityForEdit = rEdit
                            Me.OnReadDataEvents(Me, readDataEventArgs)
                        Next
                    End Using
                End Using
            End Using

        Loop

    End Sub

End Class
End Namespace

' Carries one parsed CSV row to CsvDataReading handlers. ImportCsvReader fills ReadRowNo and
' ReadFields and raises the event only for lines that parsed, then copies IsSkipRow back onto both
' entities of that row.
Namespace IO

''' <summary>
''' CSVデータ読み込み時のイベント用パラメータ
''' </summary>
''' <remarks></remarks>
Public Class CsvDataReadingEventArgs
    Inherits EventArgs

#Region " プロパティ定義 "

    ''' <summary>読込行番号</summary>
    Public Property ReadRowNo() As Integer
        Get
            Return Me._readRowNo
        End Get
        Protected Friend Set(ByVal value As Integer)
            Me._readRowNo = value
        End Set
    End Property
    ''' <summary>
    ''' One-based count of the lines read so far, with empty lines included.
    ''' </summary>
    Private _readRowNo As Integer = 0

    ''' <summary>読込項目情報</summary>
    Public Property ReadFields() As String()
        Get
            Return Me._readFields
        End Get
        Protected Friend Set(ByVal value As String())
            Me._readFields = value
        End Set
    End Property
    ''' <summary>
    ''' In ImportCsvReader this is the array from TextFieldParser.ReadFields, one element per field,
    ''' with surrounding whitespace kept.
    ''' </summary>
    Private _readFields As String()

    ''' <summary>
    ''' スキップフラグ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>この値をTrueにセットする事により、読み込み対象行がスキップされます。</remarks>
    Public Property IsSkipRow() As Boolean
        Get
            Return Me._isSkipRow
        End Get
        Set(ByVal value As Boolean)
            Me._isSkipRow = value
        End Set
    End Property
    ''' <summary>
    ''' Handlers may set this publicly, and it defaults to False, so a row is kept unless a handler
    ''' opts out.
    ''' </summary>
    Private _isSkipRow As Boolean = False

#End Region

End Class

End Namespace

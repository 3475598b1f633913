' Carries one raw fixed-length line and its row number to a reading event, and lets the handler
' ask for that line to be skipped by setting IsSkipRow.
Namespace IO

''' <summary>
''' 固定長データ読み込み時のイベント用パラメータ
''' </summary>
''' <remarks></remarks>
Public Class FixedDataReadingEventArgs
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
    Private _readRowNo As Integer = 0

    ''' <summary>読込項目</summary>
    Public Property ReadLine() As String
        Get
            Return Me._readLine
        End Get
        Protected Friend Set(ByVal value As String)
            Me._readLine = value
        End Set
    End Property
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so handlers can inspect it even before a line
    ''' is assigned.
    ''' </summary>
    Private _readLine As String = ""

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
    ''' Defaults to False. IsSkipRow is the only property here with a public setter.
    ''' </summary>
    Private _isSkipRow As Boolean = False

#End Region

End Class

End Namespace

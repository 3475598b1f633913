Namespace Intfs.DatabaseEntity
''' <summary>
''' Shape of one row with the same HanyoCode, key, content and Kbn members as IMHanyoMDbEntity, in
''' the same types, plus MHanyoMUpdSeq with its display string and the two string flags MstUpdKbn
''' and MstDataStatKbn. Only properties are declared, so implementers hold all the state.
''' </summary>
Public Interface ILHanyoMDbEntity

#Region "M版汎用テーブル 連番"
    ''' <summary>
    ''' The sequence number is a non-nullable Decimal, so an implementer that never sets it reads 0.
    ''' MHanyoMUpdSeqToString is a separate property, and nothing here keeps the two in step.
    ''' </summary>
    Property MHanyoMUpdSeq As Decimal
#End Region

#Region "M版汎用テーブル 連番*表示用"
    Property MHanyoMUpdSeqToString As String
#End Region

#Region "仮登録フラグ"
    ''' <summary>
    ''' Both flags are plain strings, and the interface places no limit on their values.
    ''' </summary>
    Property MstUpdKbn As String
#End Region

#Region "データ状態区分"
    Property MstDataStatKbn As String
#End Region

#Region "追加日時"
    ''' <summary>
    ''' The add and update timestamps are strings, not DateTime, so any parsing, formatting or
    ''' ordering is left to the code that fills or reads them.
    ''' </summary>
    Property AddDateTime As String
#End Region

#Region "更新日時"
    Property UpdDateTime As String
#End Region

#Region "汎用コード"
    Property HanyoCode As String
#End Region

#Region "汎用キー"
    ''' <summary>
    ''' HanyoKey and the three numeric key columns are non-nullable Decimal, unlike the content
    ''' numbers below, so a key value can be zero but never absent.
    ''' </summary>
    Property HanyoKey As Decimal
#End Region

#Region "汎用キー*表示用"
    Property HanyoKeyToString As String
#End Region

#Region "汎用キー１（文字）"
    Property Key1Char As String
#End Region

#Region "汎用キー２（文字）"
    Property Key2Char As String
#End Region

#Region "汎用キー３（文字）"
    Property Key3Char As String
#End Region

#Region "汎用キー１（数値）"
    Property Key1Number As Decimal
#End Region

#Region "汎用キー１（数値）*表示用"
    Property Key1NumberToString As String
#End Region

#Region "汎用キー２（数値）"
    Property Key2Number As Decimal
#End Region

#Region "汎用キー２（数値）*表示用"
    Property Key2NumberToString As String
#End Region

#Region "汎用キー３（数値）"
    Property Key3Number As Decimal
#End Region

#Region "汎用キー３（数値）*表示用"
    Property Key3NumberToString As String

#End Region

#Region "汎用内容１（文字）"
    Property Naiyo1Char As String
#End Region

#Region "汎用内容２（文字）"
    Property Naiyo2Char As String
#End Region

#Region "汎用内容３（文字）"
    Property Naiyo3Char As String
#End Region

#Region "汎用内容４（文字）"
    Property Naiyo4Char As String
#End Region

#Region "汎用内容５（文字）"
    Property Naiyo5Char As String
#End Region

#Region "汎用内容１（数値）"
    ''' <summary>
    ''' The content numbers are Nullable(Of Decimal), so a missing value is Nothing rather than 0,
    ''' and each paired ToString property has to handle that case on its own.
    ''' </summary>
    Property Naiyo1Number As Nullable(Of Decimal)
#End Region

#Region "汎用内容１（数値）*表示用"
    Property Naiyo1NumberToString As String
#End Region

#Region "汎用内容２（数値）"
    Property Naiyo2Number As Nullable(Of Decimal)
#End Region

#Region "汎用内容２（数値）*表示用"
    Property Naiyo2NumberToString As String
#End Region

#Region "汎用内容３（数値）"
    Property Naiyo3Number As Nullable(Of Decimal)
#End Region

#Region "汎用内容３（数値）*表示用"
    Property Naiyo3NumberToString As String
#End Region

#Region "汎用内容４（数値）"
    Property Naiyo4Number As Nullable(Of Decimal)
#End Region

#Region "汎用内容４（数値）*表示用"
    Property Naiyo4NumberToString As String
#End Region

#Region "汎用内容５（数値）"
    Property Naiyo5Number As Nullable(Of Decimal)
#End Region

#Region "汎用内容５（数値）*表示用"
    Property Naiyo5NumberToString As String
#End Region

#Region "汎用内容１（浮動小数点）"
    ''' <summary>
    ''' Although they are named Float, these five columns are typed Nullable(Of Decimal), like the
    ''' Number columns, so they hold decimal rather than binary floating-point values.
    ''' </summary>
    Property Naiyo1Float As Nullable(Of Decimal)
#End Region

#Region "汎用内容１（浮動小数点）*表示用"
    Property Naiyo1FloatToString As String
#End Region

#Region "汎用内容２（浮動小数点）"
    Property Naiyo2Float As Nullable(Of Decimal)
#End Region

#Region "汎用内容２（浮動小数点）*表示用"
    Property Naiyo2FloatToString As String
#End Region

#Region "汎用内容３（浮動小数点）"
    Property Naiyo3Float As Nullable(Of Decimal)
#End Region

#Region "汎用内容３（浮動小数点）*表示用"
    Property Naiyo3FloatToString As String
#End Region

#Region "汎用内容４（浮動小数点）"
    Property Naiyo4Float As Nullable(Of Decimal)
#End Region

#Region "汎用内容４（浮動小数点）*表示用"
    Property Naiyo4FloatToString As String
#End Region

#Region "汎用内容５（浮動小数点）"
    ''' <summary>汎用内容５（浮動小数点）</summary>
    Property Naiyo5Float As Nullable(Of Decimal)
#End Region

#Region "汎用内容５（浮動小数点）*表示用"
    Property Naiyo5FloatToString As String
#End Region

#Region "汎用内容１区分 "
    ''' <summary>
    ''' There are five Kbn strings, numbered 1 to 5 like the Char, Number and Float content slots.
    ''' </summary>
    Property Naiyo1Kbn As String
#End Region

#Region "汎用内容２区分"
    Property Naiyo2Kbn As String
#End Region

#Region "汎用内容３区分"
    Property Naiyo3Kbn As String
#End Region

#Region "汎用内容４区分"
    Property Naiyo4Kbn As String
#End Region

#Region "汎用内容５区分"
    Property Naiyo5Kbn As String
#End Region


End Interface
End Namespace

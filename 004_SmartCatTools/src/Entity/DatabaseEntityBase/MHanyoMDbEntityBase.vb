' Models one row of a general-purpose master table whose numeric columns can also be filled from
' text. Each string-form property keeps the raw text it was given and parses it with
' Decimal.TryParse into its typed partner. Key columns become 0 when the text is blank or
' unparsable, while content columns become null. The conversion runs only from text to number, so
' setting a typed property afterwards leaves its string form unchanged and possibly stale. Clone
' duplicates every field of the runtime object, whereas CloneDbEntityBase builds a new base-type
' instance from the typed properties only. MHanyoMDbEntity extends the base with the parameters
' for a search window.
Imports DravaLia.Entity
Imports SmartCatTools.Intfs.DatabaseEntity

Namespace Entity.DatabaseEntityBase

''' <summary>
''' The 30 typed properties hold the column values, and the 14 string-form properties are text
''' inputs that write into the numeric ones; every member is Overridable, so a derived entity can
''' replace any of them.
''' </summary>
Public Class MHanyoMDbEntityBase
    Inherits DbEntityBase
    Implements ICloneable, IMHanyoMDbEntity

#Region "プロパティ"

#Region "HanyoKeyToString"
	''' <summary>
	''' Holds exactly the text last assigned; the getter returns it as given, not a reformatted
	''' HanyoKey, and assigning HanyoKey directly never updates it.
	''' </summary>
	Private _hanyoKeyToString As String
	''' <summary>
	''' {DBコメント、DataBaseにColumnコメントがない}
	''' </summary>
	Public Overridable Property HanyoKeyToString As String _
			Implements IMHanyoMDbEntity.HanyoKeyToString
	Get
		Return Me._hanyoKeyToString
	End Get
	Set(value As String)
		' The raw text is stored before parsing, so the getter still returns it even when it could
		' not be converted.
		Me._hanyoKeyToString = value
		If String.IsNullOrEmpty(value) Then
			' HanyoKey is a non-nullable Decimal, so assigning Nothing stores 0; null, empty and
			' "0" therefore all end as the same key value.
			Me.HanyoKey = Nothing
		Else
			Dim reNum As Decimal
			' Decimal.TryParse without a culture argument uses the current culture and allows
			' sign, decimal point, group separators and surrounding spaces, but not an exponent:
			' "1,234.50" gives 1234.50 under a culture with comma grouping, while "1e3" fails.
			Dim success As Boolean = Decimal.TryParse(value, reNum)
			If success Then
				Me.HanyoKey = reNum
			Else
				' An unparsable value also yields 0, so for "abc" HanyoKey becomes 0 while
				' HanyoKeyToString still returns "abc".
				Me.HanyoKey = 0
			End If
		End If
	End Set
	End Property
#End Region

#Region "Key1NumberToString"
	''' <summary>
	''' Same text-to-number pattern as HanyoKeyToString, targeting the non-nullable Key1Number.
	''' </summary>
	Private _key1NumberToString As String
	''' <summary>
	''' {汎用キー項目（数値）１}
	''' </summary>
	Public Overridable Property Key1NumberToString As String _
			Implements IMHanyoMDbEntity.Key1NumberToString
	Get
		Return Me._key1NumberToString
	End Get
	Set(value As String)
		Me._key1NumberToString = value
		If String.IsNullOrEmpty(value) Then
			' Key1Number cannot hold null, so blank text stores 0.
			Me.Key1Number = Nothing
		Else
			Dim reNum As Decimal
			Dim success As Boolean = Decimal.TryParse(value, reNum)
			If success Then
				Me.Key1Number = reNum
			Else
				' Unparsable text such as "12a" stores 0 rather than leaving the previous
				' Key1Number in place.
				Me.Key1Number = 0
			End If
		End If
	End Set
	End Property
#End Region

#Region "Key2NumberToString"
	''' <summary>
	''' Feeds Key2Number with the same blank-or-invalid-to-0 rule as the other key columns.
	''' </summary>
	Private _key2NumberToString As String
	''' <summary>
	''' {汎用キー項目（数値）２}
	''' </summary>
	Public Overridable Property Key2NumberToString As String _
			Implements IMHanyoMDbEntity.Key2NumberToString
	Get
		Return Me._key2NumberToString
	End Get
	Set(value As String)
		Me._key2NumberToString = value
		If String.IsNullOrEmpty(value) Then
			Me.Key2Number = Nothing
		Else
			Dim reNum As Decimal
			Dim success As Boolean = Decimal.TryParse(value, reNum)
			If success Then
				Me.Key2Number = reNum
			Else
				Me.Key2Number = 0
			End If
		End If
	End Set
	End Property
#End Region

#Region "Key3NumberToString"
	''' <summary>
	''' Feeds Key3Number with the same blank-or-invalid-to-0 rule as the other key columns.
	''' </summary>
	Private _key3NumberToString As String
	''' <summary>
	''' {汎用キー項目（数値）３}
	''' </summary>
	Public Overridable Property Key3NumberToString As String _
			Implements IMHanyoMDbEntity.Key3NumberToString
	Get
		Return Me._key3NumberToString
	End Get
	Set(value As String)
		Me._key3NumberToString = value
		If String.IsNullOrEmpty(value) Then
			Me.Key3Number = Nothing
		Else
			Dim reNum As Decimal
			Dim success As Boolean = Decimal.TryParse(value, reNum)
			If success Then
				Me.Key3Number = reNum
			Else
				Me.Key3Number = 0
			End If
		End If
	End Set
	End Property
#End Region

#Region "Naiyo1NumberToString"
	''' <summary>
	''' Content columns follow a different rule from keys: the target is Decimal?, so blank and
	''' unparsable text both leave the value null instead of 0.
	''' </summary>
	Private _naiyo1NumberToString As String
	''' <summary>
	''' {汎用内容項目（数値）１}
	''' </summary>
	Public Overridable Property Naiyo1NumberToString As String _
			Implements IMHanyoMDbEntity.Naiyo1NumberToString
	Get
		Return Me._naiyo1NumberToString
	End Get
	Set(value As String)
		Me._naiyo1NumberToString = value
		If String.IsNullOrEmpty(value) Then
			' Here Nothing is a null Decimal?, so Naiyo1Number.HasValue tells blank text apart
			' from an explicit "0".
			Me.Naiyo1Number = Nothing
		Else
			Dim reNum As Decimal
			Dim success As Boolean = Decimal.TryParse(value, reNum)
			If success Then
				Me.Naiyo1Number = reNum
			Else
				' A failed parse gives null, unlike the key setters; for example "12a" leaves
				' Naiyo1Number empty while the raw text is kept.
				Me.Naiyo1Number = Nothing
			End If
		End If
	End Set
	End Property
#End Region

#Region "Naiyo2NumberToString"
	''' <summary>
	''' Feeds Naiyo2Number; blank or unparsable text gives null.
	''' </summary>
	Private _naiyo2NumberToString As String
	''' <summary>
	''' {汎用内容項目（数値）２}
	''' </summary>
	Public Overridable Property Naiyo2NumberToString As String _
			Implements IMHanyoMDbEntity.Naiyo2NumberToString
	Get
		Return Me._naiyo2NumberToString
	End Get
	Set(value As String)
		Me._naiyo2NumberToString = value
		If String.IsNullOrEmpty(value) Then
			Me.Naiyo2Number = Nothing
		Else
			Dim reNum As Decimal
			Dim success As Boolean = Decimal.TryParse(value, reNum)
			If success Then
				Me.Naiyo2Number = reNum
			Else
				Me.Naiyo2Number = Nothing
			End If
		End If
	End Set
	End Property
#End Region

#Region "Naiyo3NumberToString"
	''' <summary>
	''' Feeds Naiyo3Number; blank or unparsable text gives null.
	''' </summary>
	Private _naiyo3NumberToString As String
	''' <summary>
	''' {汎用内容項目（数値）３}
	''' </summary>
	Public Overridable Property Naiyo3NumberToString As String _
			Implements IMHanyoMDbEntity.Naiyo3NumberToString
	Get
		Return Me._naiyo3NumberToString
	End Get
	Set(value As String)
		Me._naiyo3NumberToString = value
		If String.IsNullOrEmpty(value) Then
			Me.Naiyo3Number = Nothing
		Else
			Dim reNum As Decimal
			Dim success As Boolean = Decimal.TryParse(value, reNum)
			If success Then
				Me.Naiyo3Number = reNum
			Else
				Me.Naiyo3Number = Nothing
			End If
		End If
	End Set
	End Property
#End Region

#Region "Naiyo4NumberToString"
	''' <summary>
	''' Feeds Naiyo4Number; blank or unparsable text gives null.
	''' </summary>
	Private _naiyo4NumberToString As String
	''' <summary>
	''' {汎用内容項目（数値）４}
	''' </summary>
	Public Overridable Property Naiyo4NumberToString As String _
			Implements IMHanyoMDbEntity.Naiyo4NumberToString
	Get
		Return Me._naiyo4NumberToString
	End Get
	Set(value As String)
		Me._naiyo4NumberToString = value
		If String.IsNullOrEmpty(value) Then
			Me.Naiyo4Number = Nothing
		Else
			Dim reNum As Decimal
			Dim success As Boolean = Decimal.TryParse(value, reNum)
			If success Then
				Me.Naiyo4Number = reNum
			Else
				Me.Naiyo4Number = Nothing
			End If
		End If
	End Set
	End Property
#End Region

#Region "Naiyo5NumberToString"
	''' <summary>
	''' Feeds Naiyo5Number; blank or unparsable text gives null.
	''' </summary>
	Private _naiyo5NumberToString As String
	''' <summary>
	''' {汎用内容項目（数値）５}
	''' </summary>
	Public Overridable Property Naiyo5NumberToString As String _
			Implements IMHanyoMDbEntity.Naiyo5NumberToString
	Get
		Return Me._naiyo5NumberToString
	End Get
	Set(value As String)
		Me._naiyo5NumberToString = value
		If String.IsNullOrEmpty(value) Then
			Me.Naiyo5Number = Nothing
		Else
			Dim reNum As Decimal
			Dim success As Boolean = Decimal.TryParse(value, reNum)
			If success Then
				Me.Naiyo5Number = reNum
			Else
				Me.Naiyo5Number = Nothing
			End If
		End If
	End Set
	End Property
#End Region

#Region "Naiyo1FloatToString"
	''' <summary>
	''' The float group parses exactly like the number group, with Decimal as the target type and
	''' null for blank or invalid text; "0.125" gives 0.125 with a dot-decimal culture.
	''' </summary>
	Private _naiyo1FloatToString As String
	''' <summary>
	''' {汎用内容項目（小数値）１}
	''' </summary>
	Public Overridable Property Naiyo1FloatToString As String _
			Implements IMHanyoMDbEntity.Naiyo1FloatToString
	Get
		Return Me._naiyo1FloatToString
	End Get
	Set(value As String)
		' Stored first so the original text, including any trailing zeros such as "1.50", is what
		' the getter returns.
		Me._naiyo1FloatToString = value
		If String.IsNullOrEmpty(value) Then
			Me.Naiyo1Float = Nothing
		Else
			Dim reNum As Decimal
			Dim success As Boolean = Decimal.TryParse(value, reNum)
			If success Then
				Me.Naiyo1Float = reNum
			Else
				Me.Naiyo1Float = Nothing
			End If
		End If
	End Set
	End Property
#End Region

#Region "Naiyo2FloatToString"
	''' <summary>
	''' Feeds Naiyo2Float; blank or unparsable text gives null.
	''' </summary>
	Private _naiyo2FloatToString As String
	''' <summary>
	''' {汎用内容項目（小数値）２}
	''' </summary>
	Public Overridable Property Naiyo2FloatToString As String _
			Implements IMHanyoMDbEntity.Naiyo2FloatToString
	Get
		Return Me._naiyo2FloatToString
	End Get
	Set(value As String)
		Me._naiyo2FloatToString = value
		If String.IsNullOrEmpty(value) Then
			Me.Naiyo2Float = Nothing
		Else
			Dim reNum As Decimal
			Dim success As Boolean = Decimal.TryParse(value, reNum)
			If success Then
				Me.Naiyo2Float = reNum
			Else
				Me.Naiyo2Float = Nothing
			End If
		End If
	End Set
	End Property
#End Region

#Region "Naiyo3FloatToString"
	''' <summary>
	''' Feeds Naiyo3Float; blank or unparsable text gives null.
	''' </summary>
	Private _naiyo3FloatToString As String
	''' <summary>
	''' {汎用内容項目（小数値）３}
	''' </summary>
	Public Overridable Property Naiyo3FloatToString As String _
			Implements IMHanyoMDbEntity.Naiyo3FloatToString
	Get
		Return Me._naiyo3FloatToString
	End Get
	Set(value As String)
		Me._naiyo3FloatToString = value
		If String.IsNullOrEmpty(value) Then
			Me.Naiyo3Float = Nothing
		Else
			Dim reNum As Decimal
			Dim success As Boolean = Decimal.TryParse(value, reNum)
			If success Then
				Me.Naiyo3Float = reNum
			Else
				Me.Naiyo3Float = Nothing
			End If
		End If
	End Set
	End Property
#End Region

#Region "Naiyo4FloatToString"
	''' <summary>
	''' Feeds Naiyo4Float; blank or unparsable text gives null.
	''' </summary>
	Private _naiyo4FloatToString As String
	''' <summary>
	''' {汎用内容項目（小数値）４}
	''' </summary>
	Public Overridable Property Naiyo4FloatToString As String _
			Implements IMHanyoMDbEntity.Naiyo4FloatToString
	Get
		Return Me._naiyo4FloatToString
	End Get
	Set(value As String)
		Me._naiyo4FloatToString = value
		If String.IsNullOrEmpty(value) Then
			Me.Naiyo4Float = Nothing
		Else
			Dim reNum As Decimal
			Dim success As Boolean = Decimal.TryParse(value, reNum)
			If success Then
				Me.Naiyo4Float = reNum
			Else
				Me.Naiyo4Float = Nothing
			End If
		End If
	End Set
	End Property
#End Region

#Region "Naiyo5FloatToString"
	''' <summary>
	''' Feeds Naiyo5Float; blank or unparsable text gives null.
	''' </summary>
	Private _naiyo5FloatToString As String
	''' <summary>
	''' {汎用内容項目（小数値）５}
	''' </summary>
	Public Overridable Property Naiyo5FloatToString As String _
			Implements IMHanyoMDbEntity.Naiyo5FloatToString
	Get
		Return Me._naiyo5FloatToString
	End Get
	Set(value As String)
		Me._naiyo5FloatToString = value
		If String.IsNullOrEmpty(value) Then
			Me.Naiyo5Float = Nothing
		Else
			Dim reNum As Decimal
			Dim success As Boolean = Decimal.TryParse(value, reNum)
			If success Then
				Me.Naiyo5Float = reNum
			Else
				Me.Naiyo5Float = Nothing
			End If
		End If
	End Set
	End Property
#End Region

	''' <summary>
	''' {汎用コード, Primary Key}
	''' </summary>
	Public Overridable Property HanyoCode As String _
			Implements IMHanyoMDbEntity.HanyoCode

	''' <summary>
	''' {汎用キー（内部用）, Primary Key}
	''' </summary>
	Public Overridable Property HanyoKey As Decimal _
		Implements IMHanyoMDbEntity.HanyoKey

	''' <summary>
	''' {追加年月日時}
	''' </summary>
	Public Overridable Property AddDateTime As String _
			Implements IMHanyoMDbEntity.AddDateTime

	''' <summary>
	''' {更新年月日時}
	''' </summary>
	Public Overridable Property UpdDateTime As String _
			Implements IMHanyoMDbEntity.UpdDateTime

	''' <summary>
	''' {汎用キー項目（文字）１}
	''' </summary>
	Public Overridable Property Key1Char As String _
			Implements IMHanyoMDbEntity.Key1Char

	''' <summary>
	''' {汎用キー項目（文字）２}
	''' </summary>
	Public Overridable Property Key2Char As String _
			Implements IMHanyoMDbEntity.Key2Char

	''' <summary>
	''' {汎用キー項目（文字）３}
	''' </summary>
	Public Overridable Property Key3Char As String _
			Implements IMHanyoMDbEntity.Key3Char

	''' <summary>
	''' {汎用キー項目（数値）１}
	''' </summary>
	Public Overridable Property Key1Number As Decimal _
			Implements IMHanyoMDbEntity.Key1Number

	''' <summary>
	''' {汎用キー項目（数値）２}
	''' </summary>
	Public Overridable Property Key2Number As Decimal _
			Implements IMHanyoMDbEntity.Key2Number

	''' <summary>
	''' {汎用キー項目（数値）３}
	''' </summary>
	Public Overridable Property Key3Number As Decimal _
			Implements IMHanyoMDbEntity.Key3Number

	''' <summary>
	''' {汎用内容項目（文字）１}
	''' </summary>
	Public Overridable Property Naiyo1Char As String _
			Implements IMHanyoMDbEntity.Naiyo1Char

	''' <summary>
	''' {汎用内容項目（文字）２}
	''' </summary>
	Public Overridable Property Naiyo2Char As String _
			Implements IMHanyoMDbEntity.Naiyo2Char

	''' <summary>
	''' {汎用内容項目（文字）３}
	''' </summary>
	Public Overridable Property Naiyo3Char As String _
			Implements IMHanyoMDbEntity.Naiyo3Char

	''' <summary>
	''' {汎用内容項目（文字）４}
	''' </summary>
	Public Overridable Property Naiyo4Char As String _
			Implements IMHanyoMDbEntity.Naiyo4Char

	''' <summary>
	''' {汎用内容項目（文字）５}
	''' </summary>
	Public Overridable Property Naiyo5Char As String _
			Implements IMHanyoMDbEntity.Naiyo5Char

	''' <summary>
	''' {汎用内容項目（数値）１}
	''' </summary>
	Public Overridable Property Naiyo1Number As Decimal? _
			Implements IMHanyoMDbEntity.Naiyo1Number

	''' <summary>
	''' {汎用内容項目（数値）２}
	''' </summary>
	Public Overridable Property Naiyo2Number As Decimal? _
			Implements IMHanyoMDbEntity.Naiyo2Number

	''' <summary>
	''' {汎用内容項目（数値）３}
	''' </summary>
	Public Overridable Property Naiyo3Number As Decimal? _
			Implements IMHanyoMDbEntity.Naiyo3Number

	''' <summary>
	''' {汎用内容項目（数値）４}
	''' </summary>
	Public Overridable Property Naiyo4Number As Decimal? _
			Implements IMHanyoMDbEntity.Naiyo4Number

	''' <summary>
	''' {汎用内容項目（数値）５}
	''' </summary>
	Public Overridable Property Naiyo5Number As Decimal? _
			Implements IMHanyoMDbEntity.Naiyo5Number

	''' <summary>
	''' {汎用内容項目（小数値）１}
	''' </summary>
	Public Overridable Property Naiyo1Float As Decimal? _
			Implements IMHanyoMDbEntity.Naiyo1Float

	''' <summary>
	''' {汎用内容項目（小数値）２}
	''' </summary>
	Public Overridable Property Naiyo2Float As Decimal? _
			Implements IMHanyoMDbEntity.Naiyo2Float

	''' <summary>
	''' {汎用内容項目（小数値）３}
	''' </summary>
	Public Overridable Property Naiyo3Float As Decimal? _
			Implements IMHanyoMDbEntity.Naiyo3Float

	''' <summary>
	''' {汎用内容項目（小数値）４}
	''' </summary>
	Public Overridable Property Naiyo4Float As Decimal? _
			Implements IMHanyoMDbEntity.Naiyo4Float

	''' <summary>
	''' {汎用内容項目（小数値）５}
	''' </summary>
	Public Overridable Property Naiyo5Float As Decimal? _
			Implements IMHanyoMDbEntity.Naiyo5Float

	''' <summary>
	''' {汎用内容１区分}
	''' </summary>
	Public Overridable Property Naiyo1Kbn As String _
			Implements IMHanyoMDbEntity.Naiyo1Kbn

	''' <summary>
	''' {汎用内容２区分}
	''' </summary>
	Public Overridable Property Naiyo2Kbn As String _
			Implements IMHanyoMDbEntity.Naiyo2Kbn

	''' <summary>
	''' {汎用内容３区分}
	''' </summary>
	Public Overridable Property Naiyo3Kbn As String _
			Implements IMHanyoMDbEntity.Naiyo3Kbn

	''' <summary>
	''' {汎用内容４区分}
	''' </summary>
	Public Overridable Property Naiyo4Kbn As String _
			Implements IMHanyoMDbEntity.Naiyo4Kbn

	''' <summary>
	''' {汎用内容５区分}
	''' </summary>
	Public Overridable Property Naiyo5Kbn As String _
			Implements IMHanyoMDbEntity.Naiyo5Kbn

#End Region

	''' <summary>
	''' Returns a shallow copy of the actual runtime type with every field copied, including the raw
	''' string-form fields and anything a derived class adds; callers must cast the Object result.
	''' </summary>
	Public Overridable Function Clone() As Object _
			Implements ICloneable.Clone

		' MemberwiseClone copies field by field without running any property setter, so no parsing
		' happens and the typed values and string forms stay paired exactly as in the source.
		Return MyBase.MemberwiseClone

	End Function

	''' <summary>
	''' Objectに変換した自分のコピーを返却する
	''' </summary>
	''' <returns></returns>
	''' <remarks>
	''' <para>
	''' Clone()はObjectキャストが必要なため、それする中間View用に
	''' 自分のコピークラスを返却するメソッドを定義
	''' </para>
	''' </remarks>
	Public Function CloneDbEntityBase() As MHanyoMDbEntityBase

		' Copies only the 30 typed properties into a new MHanyoMDbEntityBase, even when called on
		' MHanyoMDbEntity. The string-form fields are not copied and remain Nothing on the copy.
		' These are auto-properties, so no parsing runs, and a property added to the class is lost
		' from the copy unless it is also listed here.
		Return New MHanyoMDbEntityBase() With {
			.HanyoCode = Me.HanyoCode,
			.HanyoKey = Me.HanyoKey,
			.AddDateTime = Me.AddDateTime,
			.UpdDateTime = Me.UpdDateTime,
			.Key1Char = Me.Key1Char,
			.Key2Char = Me.Key2Char,
			.Key3Char = Me.Key3Char,
			.Key1Number = Me.Key1Number,
			.Key2Number = Me.Key2Number,
			.Key3Number = Me.Key3Number,
			.Naiyo1Char = Me.Naiyo1Char,
			.Naiyo2Char = Me.Naiyo2Char,
			.Naiyo3Char = Me.Naiyo3Char,
			.Naiyo4Char = Me.Naiyo4Char,
			.Naiyo5Char = Me.Naiyo5Char,
			.Naiyo1Number = Me.Naiyo1Number,
			.Naiyo2Number = Me.Naiyo2Number,
			.Naiyo3Number = Me.Naiyo3Number,
			.Naiyo4Number = Me.Naiyo4Number,
			.Naiyo5Number = Me.Naiyo5Number,
			.Naiyo1Float = Me.Naiyo1Float,
			.Naiyo2Float = Me.Naiyo2Float,
			.Naiyo3Float = Me.Naiyo3Float,
			.Naiyo4Float = Me.Naiyo4Float,
			.Naiyo5Float = Me.Naiyo5Float,
			.Naiyo1Kbn = Me.Naiyo1Kbn,
			.Naiyo2Kbn = Me.Naiyo2Kbn,
			.Naiyo3Kbn = Me.Naiyo3Kbn,
			.Naiyo4Kbn = Me.Naiyo4Kbn,
			.Naiyo5Kbn = Me.Naiyo5Kbn
			}

	End Function

End Class

End Namespace

Namespace Entity.DatabaseEntity

''' <summary>
''' Row entity used where a search window needs call parameters; it adds no columns to the base.
''' </summary>
Public Class MHanyoMDbEntity
    Inherits DatabaseEntityBase.MHanyoMDbEntityBase
    Implements DravaLia.Intfs.IEasySearchWindowParamsReader

	''' <summary>
	''' Builds the parameters handed to the search window when it opens for this entity.
	''' </summary>
	Public Function ReadEasySearchWindowParams() As DravaLia.Forms.EasySearchWindowCallParams _
		Implements DravaLia.Intfs.IEasySearchWindowParamsReader.ReadEasySearchWindowParams

		' The list is never filled, so the window receives no search item definitions from this
		' entity.
		Dim retParam As New List(Of DravaLia.Forms.EasySearchWindowParamItems)
		Dim ret As DravaLia.Forms.EasySearchWindowCallParams
		' NameOf produces the literal "HanyoCode" at compile time, so renaming the property keeps
		' the result member in step.
		ret = New DravaLia.Forms.EasySearchWindowCallParams _
			With {
				.DefaultResultMember = NameOf(Me.HanyoCode)
				}
		' Passes the empty list built above as the search items.
		ret.SetSearchItems(retParam)
		Return ret
	End Function

End Class
End Namespace

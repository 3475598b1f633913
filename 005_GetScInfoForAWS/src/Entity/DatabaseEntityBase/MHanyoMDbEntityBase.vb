' Holds one record of a code table keyed by HanyoCode and HanyoKey, with three text and three
' numeric keys, five text, numeric, decimal and Kbn content values each, and add/update timestamps
' kept as strings. Each numeric value has a companion ...ToString property: assigning text to it
' keeps the text in a private field and parses it into the numeric property, so string input can
' be loaded through the text side. The link runs one way only, because setting a numeric property
' directly leaves its ToString text unchanged. Clone copies every field, while CloneDbEntityBase
' copies only the listed public properties into a new base-type instance.
Namespace Entity.DatabaseEntityBase
''' <summary>
''' Every property is Overridable so derived entities such as MHanyoMDbEntity can replace it, and
''' each one is mapped to IMHanyoMDbEntity by its own explicit Implements clause.
''' </summary>
Public Class MHanyoMDbEntityBase
    Inherits DbEntityBase
    Implements ICloneable
    Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity
    ''' <summary>
    ''' 汎用コード(文字列)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property HanyoCode As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.HanyoCode
    ''' <summary>
    ''' 汎用コード
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property HanyoKey As Decimal Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.HanyoKey
    ''' <summary>
    ''' 汎用コード(文字列)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property HanyoKeyToString As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.HanyoKeyToString
        Get
            ' Returns the text last assigned, not a formatting of HanyoKey; it stays Nothing until
            ' this setter runs, even if HanyoKey was set directly or by CloneDbEntityBase.
            Return _hanyoKeyToString
        End Get
        Set(value As String)
            ' The raw text is stored before parsing, so the getter returns it verbatim even when
            ' it is not a number; "abc" is kept here while HanyoKey becomes 0.
            _hanyoKeyToString = value
            If String.IsNullOrEmpty(value) Then
                ' HanyoKey is a non-nullable Decimal, so assigning Nothing stores 0; empty or
                ' Nothing text therefore reads back as HanyoKey = 0, the same as the text "0".
                HanyoKey = Nothing
            Else
                ' Passing Nothing for the ByRef result discards the parsed value, so this call
                ' only tests whether the text parses and CDec below parses it a second time to
                ' produce the number.
                If Decimal.TryParse(value, Nothing) Then
                    ' Example: "12.50" passes the test and CDec stores 12.50 in HanyoKey.
                    HanyoKey = CDec(value)
                Else
                    ' Text that fails the test, such as "12a", also leaves HanyoKey at 0, so a 0
                    ' key can come from empty text, unparsable text or a real zero.
                    HanyoKey = Nothing
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' 登録日時
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property AddDateTime As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.AddDateTime
    ''' <summary>
    ''' 更新日時
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property UpdDateTime As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.UpdDateTime
    ''' <summary>
    ''' キー１(文字列)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Key1Char As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Key1Char
    ''' <summary>
    ''' キー２(文字列)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Key2Char As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Key2Char
    ''' <summary>
    ''' キー３(文字列)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Key3Char As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Key3Char
    ''' <summary>
    ''' キー１(数字)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Key1Number As Decimal Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Key1Number
    ''' <summary>
    ''' キー１(数字)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Key1NumberToString As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Key1NumberToString
        Get
            ' Same contract as HanyoKeyToString: returns the stored text, which is not refreshed
            ' when Key1Number is assigned directly.
            Return _key1NumberToString
        End Get
        Set(value As String)
            _key1NumberToString = value
            ' Empty or unparsable text sets the non-nullable Key1Number to 0, as with HanyoKey;
            ' "x" gives Key1Number = 0 while this property still reads "x".
            If String.IsNullOrEmpty(value) Then
                Key1Number = Nothing
            Else
                ' Two-step test-then-CDec parse, identical to the HanyoKey setter.
                If Decimal.TryParse(value, Nothing) Then
                    Key1Number = CDec(value)
                Else
                    Key1Number = Nothing
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' キー２(数字)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Key2Number As Decimal Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Key2Number
    ''' <summary>
    ''' キー２(数字)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Key2NumberToString As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Key2NumberToString
        Get
            ' The Key2 pair follows the Key1 pattern: text kept as given, Key2Number 0 for empty
            ' or unparsable input.
            Return _key2NumberToString
        End Get
        Set(value As String)
            _key2NumberToString = value
            If String.IsNullOrEmpty(value) Then
                Key2Number = Nothing
            Else
                If Decimal.TryParse(value, Nothing) Then
                    Key2Number = CDec(value)
                Else
                    Key2Number = Nothing
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' キー３(数字)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Key3Number As Decimal Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Key3Number
    ''' <summary>
    ''' キー３(数字)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Key3NumberToString As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Key3NumberToString
        Get
            ' The Key3 pair follows the Key1 pattern: text kept as given, Key3Number 0 for empty
            ' or unparsable input.
            Return _key3NumberToString
        End Get
        Set(value As String)
            _key3NumberToString = value
            If String.IsNullOrEmpty(value) Then
                Key3Number = Nothing
            Else
                If Decimal.TryParse(value, Nothing) Then
                    Key3Number = CDec(value)
                Else
                    Key3Number = Nothing
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' 内容１(文字列)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo1Char As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo1Char
    ''' <summary>
    ''' 内容２(文字列)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo2Char As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo2Char
    ''' <summary>
    ''' 内容３(文字列)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo3Char As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo3Char
    ''' <summary>
    ''' 内容４(文字列)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo4Char As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo4Char
    ''' <summary>
    ''' 内容５(文字列)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo5Char As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo5Char
    ''' <summary>
    ''' 内容１(数字)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo1Number As Decimal? Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo1Number
    ''' <summary>
    ''' 内容１(数字)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo1NumberToString As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo1NumberToString
        Get
            ' Returns the stored text; Naiyo1Number is never formatted back into it, so the two
            ' only agree right after this setter has run.
            Return _naiyo1NumberToString
        End Get
        Set(value As String)
            ' Naiyo1Number is Decimal?, so unlike the key setters this mapping keeps empty text
            ' distinct from zero.
            _naiyo1NumberToString = value
            If String.IsNullOrEmpty(value) Then
                ' Nothing clears the nullable value: "" leaves Naiyo1Number with HasValue = False,
                ' while "0" gives 0.
                Naiyo1Number = Nothing
            Else
                Dim outVar As Decimal
                ' A single TryParse both tests the text and yields the value through outVar, so no
                ' second parse is needed; "3.75" gives Naiyo1Number = 3.75.
                If Decimal.TryParse(value, outVar) Then
                    Naiyo1Number = outVar
                Else
                    ' Unparsable text such as "abc" also leaves Naiyo1Number without a value, the
                    ' same result as empty text, while this property keeps "abc".
                    Naiyo1Number = Nothing
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' 内容２(数字)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo2Number As Decimal? Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo2Number
    ''' <summary>
    ''' 内容２(数字)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo2NumberToString As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo2NumberToString
        Get
            ' The Naiyo2 pair follows the Naiyo1 pattern: one TryParse, and empty or unparsable
            ' text leaves Naiyo2Number with no value.
            Return _naiyo2NumberToString
        End Get
        Set(value As String)
            _naiyo2NumberToString = value
            If String.IsNullOrEmpty(value) Then
                Naiyo2Number = Nothing
            Else
                Dim outVar As Decimal
                If Decimal.TryParse(value, outVar) Then
                    Naiyo2Number = outVar
                Else
                    Naiyo2Number = Nothing
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' 内容３(数字)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo3Number As Decimal? Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo3Number
    ''' <summary>
    ''' 内容３(数字)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo3NumberToString As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo3NumberToString
        Get
            ' The Naiyo3 pair follows the Naiyo1 pattern: one TryParse, and empty or unparsable
            ' text leaves Naiyo3Number with no value.
            Return _naiyo3NumberToString
        End Get
        Set(value As String)
            _naiyo3NumberToString = value
            If String.IsNullOrEmpty(value) Then
                Naiyo3Number = Nothing
            Else
                Dim outVar As Decimal
                If Decimal.TryParse(value, outVar) Then
                    Naiyo3Number = outVar
                Else
                    Naiyo3Number = Nothing
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' 内容４(数字)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo4Number As Decimal? Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo4Number
    ''' <summary>
    ''' 内容４(数字)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo4NumberToString As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo4NumberToString
        Get
            ' The Naiyo4 pair follows the Naiyo1 pattern: one TryParse, and empty or unparsable
            ' text leaves Naiyo4Number with no value.
            Return _naiyo4NumberToString
        End Get
        Set(value As String)
            _naiyo4NumberToString = value
            If String.IsNullOrEmpty(value) Then
                Naiyo4Number = Nothing
            Else
                Dim outVar As Decimal
                If Decimal.TryParse(value, outVar) Then
                    Naiyo4Number = outVar
                Else
                    Naiyo4Number = Nothing
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' 内容５(数字)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo5Number As Decimal? Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo5Number
    ''' <summary>
    ''' 内容５(数字)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo5NumberToString As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo5NumberToString
        Get
            ' The Naiyo5 pair follows the Naiyo1 pattern: one TryParse, and empty or unparsable
            ' text leaves Naiyo5Number with no value.
            Return _naiyo5NumberToString
        End Get
        Set(value As String)
            _naiyo5NumberToString = value
            If String.IsNullOrEmpty(value) Then
                Naiyo5Number = Nothing
            Else
                Dim outVar As Decimal
                If Decimal.TryParse(value, outVar) Then
                    Naiyo5Number = outVar
                Else
                    Naiyo5Number = Nothing
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' 内容１(少数)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo1Float As Decimal? Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo1Float
    ''' <summary>
    ''' 内容１(少数)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo1FloatToString As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo1FloatToString
        Get
            ' The Float pairs use the same nullable single-parse logic as the Naiyo Number pairs;
            ' both sides are Decimal?, so nothing here treats fractional text differently from
            ' whole numbers.
            Return _naiyo1FloatToString
        End Get
        Set(value As String)
            ' Example: "0.125" yields Naiyo1Float = 0.125, and "" or "n/a" leaves Naiyo1Float
            ' without a value while the text is kept as given.
            _naiyo1FloatToString = value
            If String.IsNullOrEmpty(value) Then
                Naiyo1Float = Nothing
            Else
                Dim outVar As Decimal
                If Decimal.TryParse(value, outVar) Then
                    Naiyo1Float = outVar
                Else
                    Naiyo1Float = Nothing
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' 内容２(少数)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo2Float As Decimal? Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo2Float
    ''' <summary>
    ''' 内容２(少数)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo2FloatToString As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo2FloatToString
        Get
            ' The Naiyo2 Float pair behaves exactly like Naiyo1FloatToString.
            Return _naiyo2FloatToString
        End Get
        Set(value As String)
            _naiyo2FloatToString = value
            If String.IsNullOrEmpty(value) Then
                Naiyo2Float = Nothing
            Else
                Dim outVar As Decimal
                If Decimal.TryParse(value, outVar) Then
                    Naiyo2Float = outVar
                Else
                    Naiyo2Float = Nothing
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' 内容３(少数)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo3Float As Decimal? Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo3Float
    ''' <summary>
    ''' 内容３(少数)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo3FloatToString As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo3FloatToString
        Get
            ' The Naiyo3 Float pair behaves exactly like Naiyo1FloatToString.
            Return _naiyo3FloatToString
        End Get
        Set(value As String)
            _naiyo3FloatToString = value
            If String.IsNullOrEmpty(value) Then
                Naiyo3Float = Nothing
            Else
                Dim outVar As Decimal
                If Decimal.TryParse(value, outVar) Then
                    Naiyo3Float = outVar
                Else
                    Naiyo3Float = Nothing
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' 内容４(少数)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo4Float As Decimal? Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo4Float
    ''' <summary>
    ''' 内容４(少数)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo4FloatToString As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo4FloatToString
        Get
            ' The Naiyo4 Float pair behaves exactly like Naiyo1FloatToString.
            Return _naiyo4FloatToString
        End Get
        Set(value As String)
            _naiyo4FloatToString = value
            If String.IsNullOrEmpty(value) Then
                Naiyo4Float = Nothing
            Else
                Dim outVar As Decimal
                If Decimal.TryParse(value, outVar) Then
                    Naiyo4Float = outVar
                Else
                    Naiyo4Float = Nothing
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' 内容５(少数)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo5Float As Decimal? Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo5Float
    ''' <summary>
    ''' 内容５(少数)
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo5FloatToString As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo5FloatToString
        Get
            ' The Naiyo5 Float pair behaves exactly like Naiyo1FloatToString.
            Return _naiyo5FloatToString
        End Get
        Set(value As String)
            _naiyo5FloatToString = value
            If String.IsNullOrEmpty(value) Then
                Naiyo5Float = Nothing
            Else
                Dim outVar As Decimal
                If Decimal.TryParse(value, outVar) Then
                    Naiyo5Float = outVar
                Else
                    Naiyo5Float = Nothing
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' 内容１区分値
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo1Kbn As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo1Kbn
    ''' <summary>
    ''' 内容２区分値
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo2Kbn As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo2Kbn
    ''' <summary>
    ''' 内容３区分値
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo3Kbn As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo3Kbn
    ''' <summary>
    ''' 内容４区分値
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo4Kbn As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo4Kbn
    ''' <summary>
    ''' 内容５区分値
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Property Naiyo5Kbn As String Implements GetScInfoForAWS.Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo5Kbn
    ''' <summary>
    ''' Backing text for the ...ToString properties; these private fields are written only by their
    ''' setters, copied by Clone and not copied by CloneDbEntityBase.
    ''' </summary>
    Private _hanyoKeyToString As String
    Private _key1NumberToString As String
    Private _key2NumberToString As String
    Private _key3NumberToString As String
    Private _naiyo1NumberToString As String
    Private _naiyo2NumberToString As String
    Private _naiyo3NumberToString As String
    Private _naiyo4NumberToString As String
    Private _naiyo5NumberToString As String
    Private _naiyo1FloatToString As String
    Private _naiyo2FloatToString As String
    Private _naiyo3FloatToString As String
    Private _naiyo4FloatToString As String
    Private _naiyo5FloatToString As String

    ''' <summary>
    ''' MemberwiseClone makes a shallow copy of the instance's runtime type with every field,
    ''' including the private text fields and those of the base classes, so the copy's ToString
    ''' properties match the source.
    ''' </summary>
    Public Overridable Function Clone() As Object Implements ICloneable.Clone
        Return MemberwiseClone()
    End Function
    ''' <summary>
    ''' Always builds a plain MHanyoMDbEntityBase, even when called on a derived instance such as
    ''' MHanyoMDbEntity, and copies only the 30 public properties listed below, nothing inherited
    ''' from DbEntityBase.
    ''' </summary>
    Public Function CloneDbEntityBase() As MHanyoMDbEntityBase
        ' The ...ToString properties are not copied, so on the copy they read Nothing while the
        ' numbers are set; if the source had HanyoKeyToString "7", the copy has HanyoKey 7 and
        ' HanyoKeyToString Nothing, and assigning that text later would re-parse and overwrite
        ' HanyoKey.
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
.Naiyo5Kbn = Me.Naiyo5Kbn}
    End Function
End Class
End Namespace

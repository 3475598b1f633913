' Represents one record: a code, a decimal key, two timestamps, three key strings with three key
' numbers, and five content slots each held as string, number, decimal and category. Every numeric
' property has a companion string property. Its setter stores the raw text and parses it into the
' number, and its getter returns only that stored text. Key numbers are non-nullable Decimal and
' fall back to zero on empty or unparseable text. The Decimal? content values fall back to Nothing
' instead. Clone keeps the runtime type and all fields, while CloneDbEntityBase copies only the
' typed values into a base instance.
Namespace Entity.DatabaseEntityBase

    ''' <summary>
    ''' 汎用Mｶｰｿﾙ
    ''' </summary>
    Public Class MHanyoMDbEntityBase
        Inherits DbEntityBase
        Implements ICloneable, Intfs.DatabaseEntity.IMHanyoMDbEntity

        ''' <summary>
        ''' 汎用コード
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property HanyoCode As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.HanyoCode
        ''' <summary>
        ''' 汎用キー
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property HanyoKey As Decimal Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.HanyoKey

        ''' <summary>
        ''' Text front end for HanyoKey. The getter returns the last string assigned here, not
        ''' HanyoKey formatted, so assigning HanyoKey = 7 after setting "5" leaves this returning
        ''' "5".
        ''' </summary>
        Public Overridable Property HanyoKeyToString As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.HanyoKeyToString
            Get
                Return Me._hanyoKeyToString
            End Get
            Set(value As String)
                ' The raw text is kept before any parsing, so unparseable input such as "abc"
                ' reads back unchanged while HanyoKey becomes zero.
                Me._hanyoKeyToString = value
                ' Only Nothing and "" take this branch. Whitespace-only text such as "  " goes on
                ' to TryParse, which fails and also yields zero.
                If String.IsNullOrEmpty(value) Then
                    ' Writes the auto-property backing field directly, skipping the overridable
                    ' HanyoKey setter that the other two branches call. Nothing assigned to a
                    ' Decimal is 0, so the value ends up the same as in the failure branch.
                    Me._HanyoKey = Nothing
                Else
                    Dim v As Decimal
                    ' TryParse with no style argument uses the current culture and number style.
                    ' For example, " -12.5 " gives -12.5 and that culture's group separators are
                    ' accepted, but an exponent form like "1E3" fails.
                    If Decimal.TryParse(value, v) Then
                        Me.HanyoKey = v
                    Else
                        ' Failed parsing stores zero, so the number alone cannot tell "abc" apart
                        ' from a real "0"; only the stored text can.
                        Me.HanyoKey = Decimal.Zero
                    End If
                End If
            End Set
        End Property
        ''' <summary>
        ''' Backing text for HanyoKeyToString only. Nothing else in the class writes it, and
        ''' HanyoKey is never recomputed from it.
        ''' </summary>
        Private _hanyoKeyToString As String

        ''' <summary>
        ''' 追加宣言時間
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property AddDateTime As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.AddDateTime
        ''' <summary>
        ''' 更新宣言時間
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property UpdDateTime As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.UpdDateTime
        ''' <summary>
        ''' key1文字列
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property Key1Char As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Key1Char
        ''' <summary>
        ''' key2文字列
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property Key2Char As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Key2Char
        ''' <summary>
        ''' key3文字列
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property Key3Char As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Key3Char
        ''' <summary>
        ''' key1数値
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property Key1Number As Decimal Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Key1Number

        ''' <summary>
        ''' Same text-to-number handling as HanyoKeyToString, targeting Key1Number. "3" gives 3,
        ''' while Nothing, "" and "x" all give 0.
        ''' </summary>
        Public Overridable Property Key1NumberToString As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Key1NumberToString
            Get
                Return Me._key1NumberToString
            End Get
            Set(value As String)
                Me._key1NumberToString = value
                If String.IsNullOrEmpty(value) Then
                    ' Direct backing-field write that bypasses an overriding Key1Number setter and
                    ' stores 0.
                    Me._Key1Number = Nothing
                Else
                    Dim v As Decimal
                    If Decimal.TryParse(value, v) Then
                        Me.Key1Number = v
                    Else
                        Me.Key1Number = Decimal.Zero
                    End If
                End If
            End Set
        End Property
        ''' <summary>
        ''' Holds the last text given to Key1NumberToString. Setting Key1Number directly afterwards
        ''' leaves this stale.
        ''' </summary>
        Private _key1NumberToString As String

        ''' <summary>
        ''' key2数値
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property Key2Number As Decimal Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Key2Number

        ''' <summary>
        ''' Mirrors the Key1 wrapper for Key2Number. "0.75" gives 0.75, and empty or unparseable
        ''' text gives 0.
        ''' </summary>
        Public Overridable Property Key2NumberToString As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Key2NumberToString
            Get
                Return Me._key2NumberToString
            End Get
            Set(value As String)
                Me._key2NumberToString = value
                If String.IsNullOrEmpty(value) Then
                    ' As in the other key wrappers, empty input skips the Key2Number setter and
                    ' writes 0 straight into its field.
                    Me._Key2Number = Nothing
                Else
                    Dim v As Decimal
                    If Decimal.TryParse(value, v) Then
                        Me.Key2Number = v
                    Else
                        Me.Key2Number = Decimal.Zero
                    End If
                End If
            End Set
        End Property
        ''' <summary>
        ''' Raw text for Key2NumberToString, independent of later changes to Key2Number.
        ''' </summary>
        Private _key2NumberToString As String

        ''' <summary>
        ''' key3数値
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property Key3Number As Decimal Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Key3Number

        ''' <summary>
        ''' Mirrors the Key1 wrapper for Key3Number. Text like "1.2.3" fails TryParse and stores 0.
        ''' </summary>
        Public Overridable Property Key3NumberToString As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Key3NumberToString
            Get
                Return Me._key3NumberToString
            End Get
            Set(value As String)
                Me._key3NumberToString = value
                If String.IsNullOrEmpty(value) Then
                    ' Empty input writes 0 into the backing field without running the Key3Number
                    ' setter.
                    Me._Key3Number = Nothing
                Else
                    Dim v As Decimal
                    If Decimal.TryParse(value, v) Then
                        Me.Key3Number = v
                    Else
                        Me.Key3Number = Decimal.Zero
                    End If
                End If
            End Set
        End Property
        ''' <summary>
        ''' Raw text for Key3NumberToString, never refreshed from Key3Number.
        ''' </summary>
        Private _key3NumberToString As String

        ''' <summary>
        ''' 内容1文字列
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property Naiyo1Char As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo1Char
        ''' <summary>
        ''' 内容2文字列
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property Naiyo2Char As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo2Char
        ''' <summary>
        ''' 内容3文字列
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property Naiyo3Char As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo3Char
        ''' <summary>
        ''' 内容4文字列
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property Naiyo4Char As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo4Char
        ''' <summary>
        ''' 内容5文字列
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property Naiyo5Char As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo5Char
        ''' <summary>
        ''' 内容1数値
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property Naiyo1Number As Decimal? Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo1Number

        ''' <summary>
        ''' Unlike the key wrappers, this targets a Decimal?, so "no value" stays distinct from
        ''' zero. Nothing or "" gives Nothing, "0" gives 0, and "abc" gives Nothing.
        ''' </summary>
        Public Overridable Property Naiyo1NumberToString As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo1NumberToString
            Get
                Return Me._naiyo1NumberToString
            End Get
            Set(value As String)
                Me._naiyo1NumberToString = value
                If String.IsNullOrEmpty(value) Then
                    ' Every branch here goes through the overridable Naiyo1Number setter,
                    ' including the empty case that the key wrappers route to the field.
                    Me.Naiyo1Number = Nothing
                Else
                    Dim v As Decimal
                    If Decimal.TryParse(value, v) Then
                        Me.Naiyo1Number = v
                    Else
                        ' Unparseable text clears the number instead of keeping its previous
                        ' value. Setting "10" and then "1x" leaves Naiyo1Number as Nothing while
                        ' the getter returns "1x".
                        Me.Naiyo1Number = Nothing
                    End If
                End If
            End Set
        End Property
        ''' <summary>
        ''' Raw text for Naiyo1NumberToString. Setting Naiyo1Number directly does not update it.
        ''' </summary>
        Private _naiyo1NumberToString As String
        ''' <summary>
        ''' 内容2数値
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property Naiyo2Number As Decimal? Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo2Number

        ''' <summary>
        ''' Same nullable handling as Naiyo1NumberToString, for Naiyo2Number. Decimal parsing keeps
        ''' the scale, so "2.50" is stored as 2.50.
        ''' </summary>
        Public Overridable Property Naiyo2NumberToString As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo2NumberToString
            Get
                Return Me._naiyo2NumberToString
            End Get
            Set(value As String)
                Me._naiyo2NumberToString = value
                If String.IsNullOrEmpty(value) Then
                    Me.Naiyo2Number = Nothing
                Else
                    Dim v As Decimal
                    If Decimal.TryParse(value, v) Then
                        Me.Naiyo2Number = v
                    Else
                        ' Failure sets Nothing, never zero.
                        Me.Naiyo2Number = Nothing
                    End If
                End If
            End Set
        End Property
        Private _naiyo2NumberToString As String
        ''' <summary>
        ''' 内容3数値
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property Naiyo3Number As Decimal? Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo3Number

        ''' <summary>
        ''' Same nullable handling for Naiyo3Number. Whitespace-only text passes the emptiness
        ''' check, fails TryParse and gives Nothing.
        ''' </summary>
        Public Overridable Property Naiyo3NumberToString As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo3NumberToString
            Get
                Return Me._naiyo3NumberToString
            End Get
            Set(value As String)
                Me._naiyo3NumberToString = value
                If String.IsNullOrEmpty(value) Then
                    Me.Naiyo3Number = Nothing
                Else
                    Dim v As Decimal
                    If Decimal.TryParse(value, v) Then
                        Me.Naiyo3Number = v
                    Else
                        Me.Naiyo3Number = Nothing
                    End If
                End If
            End Set
        End Property
        Private _naiyo3NumberToString As String
        ''' <summary>
        ''' 内容4数値
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property Naiyo4Number As Decimal? Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo4Number

        ''' <summary>
        ''' Same nullable handling for Naiyo4Number. "-4" gives -4.
        ''' </summary>
        Public Overridable Property Naiyo4NumberToString As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo4NumberToString
            Get
                Return Me._naiyo4NumberToString
            End Get
            Set(value As String)
                Me._naiyo4NumberToString = value
                If String.IsNullOrEmpty(value) Then
                    Me.Naiyo4Number = Nothing
                Else
                    Dim v As Decimal
                    If Decimal.TryParse(value, v) Then
                        Me.Naiyo4Number = v
                    Else
                        Me.Naiyo4Number = Nothing
                    End If
                End If
            End Set
        End Property
        Private _naiyo4NumberToString As String
        ''' <summary>
        ''' 内容5数値
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property Naiyo5Number As Decimal? Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo5Number

        ''' <summary>
        ''' Same nullable handling for Naiyo5Number. Nothing, "" and unparseable text all leave the
        ''' number as Nothing.
        ''' </summary>
        Public Overridable Property Naiyo5NumberToString As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo5NumberToString
            Get
                Return Me._naiyo5NumberToString
            End Get
            Set(value As String)
                Me._naiyo5NumberToString = value
                If String.IsNullOrEmpty(value) Then
                    Me.Naiyo5Number = Nothing
                Else
                    Dim v As Decimal
                    If Decimal.TryParse(value, v) Then
                        Me.Naiyo5Number = v
                    Else
                        Me.Naiyo5Number = Nothing
                    End If
                End If
            End Set
        End Property
        Private _naiyo5NumberToString As String
        ''' <summary>
        ''' 内容1小数
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property Naiyo1Float As Decimal? Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo1Float

        ''' <summary>
        ''' Despite the name, the target is Decimal?, so "0.1" is held exactly as 0.1 with no binary
        ''' rounding. Empty or unparseable text gives Nothing, just like the content numbers.
        ''' </summary>
        Public Overridable Property Naiyo1FloatToString As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo1FloatToString
            Get
                Return Me._naiyo1FloatToString
            End Get
            Set(value As String)
                Me._naiyo1FloatToString = value
                If String.IsNullOrEmpty(value) Then
                    Me.Naiyo1Float = Nothing
                Else
                    Dim v As Decimal
                    If Decimal.TryParse(value, v) Then
                        Me.Naiyo1Float = v
                    Else
                        ' Unparseable text drops any earlier value to Nothing.
                        Me.Naiyo1Float = Nothing
                    End If
                End If
            End Set
        End Property
        Private _naiyo1FloatToString As String
        ''' <summary>
        ''' 内容2小数
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property Naiyo2Float As Decimal? Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo2Float

        ''' <summary>
        ''' Same handling for Naiyo2Float. "3.14159" keeps all its digits as a decimal.
        ''' </summary>
        Public Overridable Property Naiyo2FloatToString As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo2FloatToString
            Get
                Return Me._naiyo2FloatToString
            End Get
            Set(value As String)
                Me._naiyo2FloatToString = value
                If String.IsNullOrEmpty(value) Then
                    Me.Naiyo2Float = Nothing
                Else
                    Dim v As Decimal
                    If Decimal.TryParse(value, v) Then
                        Me.Naiyo2Float = v
                    Else
                        Me.Naiyo2Float = Nothing
                    End If
                End If
            End Set
        End Property
        Private _naiyo2FloatToString As String
        ''' <summary>
        ''' 内容3小数
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property Naiyo3Float As Decimal? Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo3Float

        ''' <summary>
        ''' Same handling for Naiyo3Float. A value beyond the Decimal range makes TryParse fail and
        ''' gives Nothing.
        ''' </summary>
        Public Overridable Property Naiyo3FloatToString As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo3FloatToString
            Get
                Return Me._naiyo3FloatToString
            End Get
            Set(value As String)
                Me._naiyo3FloatToString = value
                If String.IsNullOrEmpty(value) Then
                    Me.Naiyo3Float = Nothing
                Else
                    Dim v As Decimal
                    If Decimal.TryParse(value, v) Then
                        Me.Naiyo3Float = v
                    Else
                        Me.Naiyo3Float = Nothing
                    End If
                End If
            End Set
        End Property
        Private _naiyo3FloatToString As String
        ''' <summary>
        ''' 内容4小数
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property Naiyo4Float As Decimal? Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo4Float

        ''' <summary>
        ''' Same handling for Naiyo4Float, with Nothing for blank text and 0 only for text that
        ''' parses as zero.
        ''' </summary>
        Public Overridable Property Naiyo4FloatToString As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo4FloatToString
            Get
                Return Me._naiyo4FloatToString
            End Get
            Set(value As String)
                Me._naiyo4FloatToString = value
                If String.IsNullOrEmpty(value) Then
                    Me.Naiyo4Float = Nothing
                Else
                    Dim v As Decimal
                    If Decimal.TryParse(value, v) Then
                        Me.Naiyo4Float = v
                    Else
                        Me.Naiyo4Float = Nothing
                    End If
                End If
            End Set
        End Property
        Private _naiyo4FloatToString As String
        ''' <summary>
        ''' 内容5小数
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property Naiyo5Float As Decimal? Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo5Float

        ''' <summary>
        ''' Same handling for Naiyo5Float, the last of the text-backed decimals.
        ''' </summary>
        Public Overridable Property Naiyo5FloatToString As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo5FloatToString
            Get
                Return Me._naiyo5FloatToString
            End Get
            Set(value As String)
                Me._naiyo5FloatToString = value
                If String.IsNullOrEmpty(value) Then
                    Me.Naiyo5Float = Nothing
                Else
                    Dim v As Decimal
                    If Decimal.TryParse(value, v) Then
                        Me.Naiyo5Float = v
                    Else
                        Me.Naiyo5Float = Nothing
                    End If
                End If
            End Set
        End Property
        Private _naiyo5FloatToString As String
        ''' <summary>
        ''' 内容1区分
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property Naiyo1Kbn As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo1Kbn
        ''' <summary>
        ''' 内容2区分
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property Naiyo2Kbn As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo2Kbn
        ''' <summary>
        ''' 内容3区分
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property Naiyo3Kbn As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo3Kbn
        ''' <summary>
        ''' 内容4区分
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property Naiyo4Kbn As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo4Kbn
        ''' <summary>
        ''' 内容5区分
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property Naiyo5Kbn As String Implements Intfs.DatabaseEntity.IMHanyoMDbEntity.Naiyo5Kbn


        ''' <summary>
        ''' MemberwiseClone copies every field, including the raw-text backing fields of the
        ''' ToString properties, and keeps the runtime type of a derived instance.
        ''' </summary>
        Public Overridable Function Clone() As Object Implements ICloneable.Clone
            Return Me.MemberwiseClone
        End Function

        ''' <summary>
        ''' Always returns an exact MHanyoMDbEntityBase. Values are read through possibly overridden
        ''' getters on the source and written through this class's own setters on the new object.
        ''' </summary>
        Public Function CloneDbEntityBase() As MHanyoMDbEntityBase
            ' The new entity's text backing fields start as Nothing, and nothing below assigns
            ' them. On the result, HanyoKeyToString and every other ToString property read Nothing
            ' even when the matching number is set.
            Dim newEntity As New MHanyoMDbEntityBase
            With newEntity
                .HanyoCode = HanyoCode
                ' Typed values are copied directly rather than re-parsed from text, so a HanyoKey
                ' of 12.5 arrives as 12.5 whatever text was stored on the source.
                .HanyoKey = HanyoKey
                .AddDateTime = AddDateTime
                .UpdDateTime = UpdDateTime
                .Key1Char = Key1Char
                .Key2Char = Key2Char
                .Key3Char = Key3Char
                ' Key numbers are non-nullable, so a key that was never set arrives as 0.
                .Key1Number = Key1Number
                .Key2Number = Key2Number
                .Key3Number = Key3Number
                .Naiyo1Char = Naiyo1Char
                .Naiyo2Char = Naiyo2Char
                .Naiyo3Char = Naiyo3Char
                .Naiyo4Char = Naiyo4Char
                .Naiyo5Char = Naiyo5Char
                ' Nullable content numbers are copied as they are, so Nothing stays Nothing and
                ' does not become 0.
                .Naiyo1Number = Naiyo1Number
                .Naiyo2Number = Naiyo2Number
                .Naiyo3Number = Naiyo3Number
                .Naiyo4Number = Naiyo4Number
                .Naiyo5Number = Naiyo5Number
                ' The Float values are Decimal? too and keep both their null state and their
                ' scale.
                .Naiyo1Float = Naiyo1Float
                .Naiyo2Float = Naiyo2Float
                .Naiyo3Float = Naiyo3Float
                .Naiyo4Float = Naiyo4Float
                .Naiyo5Float = Naiyo5Float
                ' The category strings complete the copy. Members added by a derived class are not
                ' carried over.
                .Naiyo1Kbn = Naiyo1Kbn
                .Naiyo2Kbn = Naiyo2Kbn
                .Naiyo3Kbn = Naiyo3Kbn
                .Naiyo4Kbn = Naiyo4Kbn
                .Naiyo5Kbn = Naiyo5Kbn
            End With
            Return newEntity
        End Function

    End Class

End Namespace

Imports DravaLia.Exceptions

Namespace DataAccess
    ''' <summary>
    ''' Base reader. Public members forward to the On* implementations and add DBNull-aware typed
    ''' getters on top.
    ''' </summary>
    Public MustInherit Class AbstractDataReader
        Implements IDisposable

        ''' <summary>
        ''' データフェッチ処理の実装を行います。
        ''' </summary>
        Protected MustOverride Function OnRead() As Boolean

        ''' <summary>
        ''' データクローズ処理の実装を行います。
        ''' </summary>
        Protected MustOverride Sub OnClose()

        ''' <summary>
        ''' データアイテム情報の取得（数字キー）の実装を行います。
        ''' </summary>
        Default Protected MustOverride ReadOnly Property OnItem(ByVal i As Integer) As Object

        ''' <summary>
        ''' データアイテム情報の取得（文字列キー）の実装を行います。
        ''' </summary>
        Default Protected MustOverride ReadOnly Property OnItem(ByVal name As String) As Object

        ''' <summary>
        ''' 指定されたカラム名の存在チェックの実装を行います。
        ''' </summary>
        Protected MustOverride Function OnIsItemKey(ByVal name As String) As Boolean

        ''' <summary>
        ''' カラム名の取得処理の実装を行います。
        ''' </summary>
        Protected MustOverride Function OnGetName(ByVal i As Integer) As String

        ''' <summary>
        ''' カラムの型情報の取得処理の実装を行います。
        ''' </summary>
        Protected MustOverride Function OnGetFieldType(ByVal i As Integer) As Type

        ''' <summary>
        ''' 取得されたカラムの数を取得する処理の実装を行います。
        ''' </summary>
        Protected MustOverride ReadOnly Property OnFieldCount() As Integer

        ''' <summary>
        ''' データ有無の確認の実装を行います。
        ''' </summary>
        Protected MustOverride ReadOnly Property OnHasRows() As Boolean

        ''' <summary>
        ''' オブジェクトの廃棄処理の実装を行います。
        ''' </summary>
        Protected MustOverride Sub OnDisposable()

        ''' <summary>
        ''' Protected so that only subclasses create readers.
        ''' </summary>
        Protected Sub New()
        End Sub

        ''' <summary>
        ''' データのフェッチ処理を行います。
        ''' </summary>
        Public Function Read() As Boolean
            ' The getters read the row fetched by the last successful Read.
            Return OnRead()
        End Function

        ''' <summary>
        ''' オブジェクトの廃棄処理を行います。
        ''' </summary>
        Public Sub Close()
            OnClose()
        End Sub

        ''' <summary>
        ''' 取得されたカラムの数を取得します。
        ''' </summary>
        Public ReadOnly Property FieldCount() As Integer
            Get
                Return OnFieldCount
            End Get
        End Property

        ''' <summary>
        ''' データ有無の確認を行います。
        ''' </summary>
        Public ReadOnly Property HasRows() As Boolean
            Get
                Return OnHasRows
            End Get
        End Property

        ''' <summary>
        ''' 指定されたカラム名の存在チェックを行います。
        ''' </summary>
        ''' <param name=" name "> カラム名入力 </param>
        ''' <returns> TRUE 時、存在する </returns>
        Public Function IsItemKey(ByVal name As String) As Boolean
            ' Lets callers check that a column exists before using the name-based getters, which
            ' otherwise rely on OnItem for unknown names.
            Return OnIsItemKey(name)
        End Function

        ''' <summary>
        ''' オブジェクトの廃棄処理を行います。
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Close runs before OnDisposable, so subclass cleanup sees an already closed reader.
            Close()
            OnDisposable()
        End Sub

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのカラム名を取得します。
        ''' </summary>
        ''' <param name="i"> 順序 </param>
        Public ReadOnly Property GetName(ByVal i As Integer) As String
            Get
                Return OnGetName(i)
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのフィールド型情報を取得します。
        ''' </summary>
        Public ReadOnly Property GetFieldType(ByVal i As Integer) As Type
            Get
                Return OnGetFieldType(i)
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        Public ReadOnly Property Item(ByVal i As Integer) As Object
            Get
                Return Me.OnItem(i)
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        ''' <param name="i"> 順序 </param>
        ''' <returns> データが取得できなかった場合は空文字を返します。 </returns>
        Public ReadOnly Property ItemStr(ByVal i As Integer) As String
            Get
                Return ItemStr(i, "")
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        ''' <param name="i"> 順序 </param>
        ''' <returns> データが取得できなかった場合は引数 nullString の値を返します。 </returns>
        Public ReadOnly Property ItemStr(ByVal i As Integer, ByVal nullString As String) As String
            Get
                ' OnItem is read twice per call, so an implementation must return the same value
                ' when a column is read repeatedly.
                If Not IsDBNull(OnItem(i)) Then
                    ' CStr formats numbers and dates using the current culture.
                    Return CStr(OnItem(i))
                Else
                    Return nullString
                End If
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        ''' <param name="i"> 順序 </param>
        ''' <returns> データが取得できなかった場合は引数 nullValue の値を返します。 </returns>
        Public ReadOnly Property ItemInt(ByVal i As Integer, ByVal nullValue As Integer) As Integer
            Get
                If Not IsDBNull(OnItem(i)) Then
                    ' Values are parsed from their ToString text. A decimal 3.0 becomes "3.0" and
                    ' fails Integer.Parse, while a plain 3 succeeds.
                    Return Integer.Parse(OnItem(i).ToString())
                Else
                    Return nullValue
                End If
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        ''' <param name="i"> 順序 </param>
        ''' <returns> データが取得できなかった場合は引数 nullValue の値を返します。 </returns>
        Public ReadOnly Property ItemLng(ByVal i As Integer, ByVal nullValue As Long) As Long
            Get
                If Not IsDBNull(OnItem(i)) Then
                    ' Fractional text, or text beyond the Long range, throws from Long.Parse. Only
                    ' DBNull takes the default.
                    Return Long.Parse(OnItem(i).ToString())
                Else
                    Return nullValue
                End If
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        ''' <param name="i"> 順序 </param>
        ''' <returns> データが取得できなかった場合は引数 nullValue の値を返します。 </returns>
        Public ReadOnly Property ItemDbl(ByVal i As Integer, ByVal nullValue As Double) As Double
            Get
                If Not IsDBNull(OnItem(i)) Then
                    ' Non-numeric text throws the parse exception directly; index-based getters do
                    ' not wrap it in BaseException.
                    Return Double.Parse(OnItem(i).ToString())
                Else
                    Return nullValue
                End If
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        ''' <param name="i"> 順序 </param>
        ''' <returns> データが取得できなかった場合は引数 nullValue の値を返します。 </returns>
        Public ReadOnly Property ItemDec(ByVal i As Integer, ByVal nullValue As Decimal) As Decimal
            Get
                If Not IsDBNull(OnItem(i)) Then
                    Return Decimal.Parse(OnItem(i).ToString())
                Else
                    Return nullValue
                End If
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        ''' <param name="i"> 順序 </param>
        ''' <returns> データが取得できなかった場合は例外を生成します。 </returns>
        Public ReadOnly Property ItemDec(ByVal i As Integer) As Decimal
            Get
                Try
                    Return Decimal.Parse(OnItem(i).ToString())
                Catch ex As Exception
                    Throw New BaseException(String.Concat("[ AbstractDataReader.ItemDec ]で指定された[ i = ", i, " ]の型変換に失敗しました。"), False)
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        ''' <param name="i"> 順序 </param>
        ''' <returns> データが取得できなかった場合は Nothing を返します。 </returns>
        Public ReadOnly Property ItemIntNull(ByVal i As Integer) As Integer?
            Get
                ' Nothing, not zero, marks DBNull, so callers can tell a null column from a stored
                ' 0.
                If Not IsDBNull(OnItem(i)) Then
                    Return Integer.Parse(OnItem(i).ToString())
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        ''' <param name="i"> 順序 </param>
        ''' <returns> データが取得できなかった場合は Nothing を返します。 </returns>
        Public ReadOnly Property ItemLngNull(ByVal i As Integer) As Long?
            Get
                If Not IsDBNull(OnItem(i)) Then
                    Return Long.Parse(OnItem(i).ToString())
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        ''' <param name="i"> 順序 </param>
        ''' <returns> データが取得できなかった場合は Nothing を返します。 </returns>
        Public ReadOnly Property ItemDblNull(ByVal i As Integer) As Double?
            Get
                If Not IsDBNull(OnItem(i)) Then
                    Return Double.Parse(OnItem(i).ToString())
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        ''' <param name="i"> 順序 </param>
        ''' <returns> データが取得できなかった場合は Nothing を返します。 </returns>
        Public ReadOnly Property ItemDecNull(ByVal i As Integer) As Decimal?
            Get
                If Not IsDBNull(OnItem(i)) Then
                    Return Decimal.Parse(OnItem(i).ToString())
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        ''' <param name="name"> カラム名 </param>
        Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                ' Returns the raw value, including DBNull. Unknown names behave as the subclass
                ' indexer does.
                Return Me.OnItem(name)
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        ''' <param name="name"> カラム名 </param>
        ''' <returns> データが取得できなかった場合は空文字を返します。 </returns>
        Public ReadOnly Property ItemStr(ByVal name As String) As String
            Get
                Return ItemStr(name, "")
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        ''' <param name="name"> カラム名 </param>
        ''' <returns> データが取得できなかった場合は引数 nullString の値を返します。 </returns>
        Public ReadOnly Property ItemStr(ByVal name As String, ByVal nullString As String) As String
            Get
                If Not IsDBNull(OnItem(name)) Then
                    Return CStr(OnItem(name))
                Else
                    Return nullString
                End If
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        ''' <param name="name"> カラム名 </param>
        ''' <returns> データが取得できなかった場合は例外を生成します。 </returns>
        Public ReadOnly Property ItemInt(ByVal name As String) As Integer
            Get
                Try
                    ' There is no DBNull check here. DBNull.ToString() is empty, so a null column
                    ' also ends in this BaseException.
                    Return Integer.Parse(OnItem(name).ToString())
                Catch ex As Exception
                    ' The message names the column; the original parse exception is not passed
                    ' along.
                    Throw New BaseException(String.Concat("[ AbstractDataReader.ItemInt ]で指定された[ name = ", name, " ]の型変換に失敗しました。"), False)
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        ''' <param name="name"> カラム名 </param>
        ''' <returns> データが取得できなかった場合は引数 nullValue の値を返します。 </returns>
        Public ReadOnly Property ItemInt(ByVal name As String, ByVal nullValue As Integer) As Integer
            Get
                ' Unlike ItemInt(name), only parse failures throw here. DBNull returns nullValue.
                If Not IsDBNull(OnItem(name)) Then
                    Return Integer.Parse(OnItem(name).ToString())
                Else
                    Return nullValue
                End If
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        ''' <param name="name"> カラム名 </param>
        ''' <returns> データが取得できなかった場合は例外を生成します。 </returns>
        Public ReadOnly Property ItemLng(ByVal name As String) As Long
            Get
                Try
                    Return Long.Parse(OnItem(name).ToString())
                Catch ex As Exception
                    Throw New BaseException(String.Concat("[ AbstractDataReader.ItemLng ]で指定された[ name = ", name, " ]の型変換に失敗しました。"), False)
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        ''' <param name="name"> カラム名 </param>
        ''' <returns> データが取得できなかった場合は引数 nullValue の値を返します。 </returns>
        Public ReadOnly Property ItemLng(ByVal name As String, ByVal nullValue As Long) As Long
            Get
                If Not IsDBNull(OnItem(name)) Then
                    Return Long.Parse(OnItem(name).ToString())
                Else
                    Return nullValue
                End If
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        ''' <param name="name"> カラム名 </param>
        ''' <returns> データが取得できなかった場合は例外を生成します。 </returns>
        Public ReadOnly Property ItemDbl(ByVal name As String) As Double
            Get
                Try
                    Return Double.Parse(OnItem(name).ToString())
                Catch ex As Exception
                    Throw New BaseException(String.Concat("[ AbstractDataReader.ItemDbl ]で指定された[ name = ", name, " ]の型変換に失敗しました。"), False)
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        ''' <param name="name"> カラム名 </param>
        ''' <returns> データが取得できなかった場合は引数 nullValue の値を返します。 </returns>
        Public ReadOnly Property ItemDbl(ByVal name As String, ByVal nullValue As Double) As Double
            Get
                If Not IsDBNull(OnItem(name)) Then
                    Return Double.Parse(OnItem(name).ToString())
                Else
                    Return nullValue
                End If
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        ''' <param name="name"> カラム名 </param>
        ''' <returns> データが取得できなかった場合は例外を生成します。 </returns>
        Public ReadOnly Property ItemDec(ByVal name As String) As Decimal
            Get
                Try
                    Return Decimal.Parse(OnItem(name).ToString())
                Catch ex As Exception
                    Throw New BaseException(String.Concat("[ AbstractDataReader.ItemDec ]で指定された[ name = ", name, " ]の型変換に失敗しました。"), False)
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        ''' <param name="name"> カラム名 </param>
        ''' <returns> データが取得できなかった場合は引数 nullValue の値を返します。 </returns>
        Public ReadOnly Property ItemDec(ByVal name As String, ByVal nullValue As Decimal) As Decimal
            Get
                If Not IsDBNull(OnItem(name)) Then
                    Return Decimal.Parse(OnItem(name).ToString())
                Else
                    Return nullValue
                End If
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        ''' <param name="name"> カラム名 </param>
        ''' <returns> データが取得できなかった場合は Nothing を返します。 </returns>
        Public ReadOnly Property ItemIntNull(ByVal name As String) As Integer?
            Get
                ' Name-based nullable getters do not wrap parse failures; only DBNull becomes
                ' Nothing.
                If Not IsDBNull(OnItem(name)) Then
                    Return Integer.Parse(OnItem(name).ToString())
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        ''' <param name="name"> カラム名 </param>
        ''' <returns> データが取得できなかった場合は Nothing を返します。 </returns>
        Public ReadOnly Property ItemLngNull(ByVal name As String) As Long?
            Get
                If Not IsDBNull(OnItem(name)) Then
                    Return Long.Parse(OnItem(name).ToString())
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        ''' <param name="name"> カラム名 </param>
        ''' <returns> データが取得できなかった場合は Nothing を返します。 </returns>
        Public ReadOnly Property ItemDblNull(ByVal name As String) As Double?
            Get
                If Not IsDBNull(OnItem(name)) Then
                    Return Double.Parse(OnItem(name).ToString())
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        ''' <param name="name"> カラム名 </param>
        ''' <returns> データが取得できなかった場合は Nothing を返します。 </returns>
        Public ReadOnly Property ItemDecNull(ByVal name As String) As Decimal?
            Get
                If Not IsDBNull(OnItem(name)) Then
                    Return Decimal.Parse(OnItem(name).ToString())
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        ''' <param name="name"> カラム名 </param>
        ''' <returns> データが取得できなかった場合は DateTime.MinValue を返します。 </returns>
        Public ReadOnly Property ItemDat(ByVal name As String) As DateTime
            Get
                ' DateTime.MinValue stands for a null date, so a stored minimum date cannot be
                ' told apart from a null one.
                Return ItemDat(name, DateTime.MinValue)
            End Get
        End Property

        ''' <summary>
        ''' Read 処理にて取得された当該カラムのデータを取得します。
        ''' </summary>
        ''' <param name="name"> カラム名 </param>
        ''' <returns> データが取得できなかった場合は引数 nullDate の値を返します。 </returns>
        Public ReadOnly Property ItemDat(ByVal name As String, ByVal nullDate As Date) As DateTime
            Get
                If Not IsDBNull(OnItem(name)) Then
                    ' CDate accepts a DateTime as is and parses strings in the current culture.
                    Return CDate(OnItem(name))
                Else
                    Return nullDate
                End If
            End Get
        End Property
    End Class
End Namespace

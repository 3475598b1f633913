' Builds delimited text records field by field in a StringBuilder and writes each finished record
' as one line through a StreamWriter. Callers call Open, then WriteFieldAppend for each field and
' WriteFieldEnd for each record, and finally Close or Dispose. _writeLineBuffer and _hasField hold
' the record in progress, and WriteRows in the base class counts the lines written. Each Open
' first disposes any earlier writer and resets that state through InitWrite, so one instance can
' be reused across files.
Imports System.Collections.Generic
Imports System.IO
Imports System.Text

Namespace IO

''' <summary>
''' Csv形式でデータ編集・出力用クラス
''' </summary>
''' <remarks></remarks>
Public Class ExportCsvWriter
    Inherits ExportDataWriter

#Region " メンバー定数定義 "

#End Region

#Region " メンバー変数定義 "

#End Region

#Region " コンストラクタ "

#End Region

#Region " プロパティ "

    '**********************************************************************
    '* デリミタ文字
    '**********************************************************************
    Public Property Delimiter() As String
        Get
            Return Me._delimiter
        End Get
        Set(ByVal value As String)
            Me._delimiter = value
        End Set
    End Property
    ''' <summary>
    ''' Appended as is between fields, so it may be longer than one character.
    ''' </summary>
    Private _delimiter As String = ","

    '**********************************************************************
    '* 文字列項目囲み文字
    '**********************************************************************
    Public Property IsEncircle() As Boolean
        Get
            Return Me._isEncircle
        End Get
        Set(ByVal value As Boolean)
            Me._isEncircle = value
        End Set
    End Property
    ''' <summary>
    ''' When True, every field is wrapped in double quotes with inner quotes doubled, numbers
    ''' included because they pass through the string overload. When False, values are written raw,
    ''' so a value containing the delimiter is read back as extra fields.
    ''' </summary>
    Private _isEncircle As Boolean = True

#End Region

#Region " パブリック関数 "

#Region " Open/Close処理 "

    '**********************************************************************
    '* Open（デフォルトコード(shift_jis)で書き込む場合）
    '**********************************************************************
    Public Overloads Sub Open(ByVal fpath As String, ByVal append As Boolean)
        ' Uses shift_jis as the encoding name. With append True the writer adds to an existing
        ' file instead of overwriting it.
        Me.Open(fpath, append, "shift_jis")
    End Sub

    '**********************************************************************
    '* Open（任意のコードで書き込む場合）
    '**********************************************************************
    Public Overloads Sub Open(ByVal fpath As String, ByVal append As Boolean, ByVal enc As String)
        ' Disposing the previous writer first releases its file before the new one is opened.
        ' InitWrite then zeroes WriteRows and drops any half-built record.
        Me.MyDispose()
        Me.InitWrite()
        Me._sWriter = New StreamWriter(fpath, append, System.Text.Encoding.GetEncoding(enc))
    End Sub

    '**********************************************************************
    '* Open（任意のEncodingで書き込む場合）
    '**********************************************************************
    Public Overloads Sub Open(ByVal fpath As String, ByVal append As Boolean, ByVal encodeObject As Encoding)
        Me.MyDispose()
        Me.InitWrite()
        ' Same sequence as the name-based overload, but the Encoding object lets callers choose
        ' options such as whether a byte order mark is written.
        Me._sWriter = New StreamWriter(fpath, append, encodeObject)
    End Sub

    '**********************************************************************
    '* Close
    '**********************************************************************
    Public Sub Close()
        If (Not (Me._sWriter) Is Nothing) Then
            ' Does nothing if Open was never called. The field keeps its reference, so a later
            ' Open or Dispose disposes this closed writer again, which StreamWriter tolerates.
            Me._sWriter.Close()
        End If
    End Sub

#End Region

#Region " 出力処理 "

    '**********************************************************************
    '* フィールドメンバーへの1レコード出力終了
    '**********************************************************************
    Public Sub WriteFieldEnd()
        ' Must follow Open, since _sWriter is used without a check. A record with no fields still
        ' produces an empty line and counts as a row.
        Me._sWriter.WriteLine(Me._writeLineBuffer.ToString)
        Me.WriteRows += 1
        ' Resetting this makes the next record's first field go in without a leading delimiter.
        Me._hasField = False
        If (Not (Me._writeLineBuffer.Length) = 0) Then
            ' Clearing the buffer here makes the next record start empty.
            Me._writeLineBuffer.Remove(0, Me._writeLineBuffer.Length)
        End If
    End Sub

    '**********************************************************************
    '* フィールドメンバーの追加（文字列）
    '**********************************************************************
    Public Overloads Sub WriteFieldAppend(ByRef value As String)
        ' The delimiter depends on whether a field was already added to this record, so an empty
        ' first field followed by "a" yields ",a".
        If (Me._hasField) Then
            Me._writeLineBuffer.Append(Me._delimiter)
        End If
        Me._hasField = True
        If (Me._isEncircle = False) Then
            Me._writeLineBuffer.Append(value)
        Else
            Me._writeLineBuffer.Append(""""c)
            ' Example: He said "hi" becomes "He said ""hi""". The value must not be Nothing on
            ' this branch because Replace is called on it, while the unquoted branch appends
            ' Nothing as no text.
            Me._writeLineBuffer.Append(value.Replace("""", """"""))
            Me._writeLineBuffer.Append(""""c)
        End If
    End Sub

    '**********************************************************************
    '* フィールドメンバーの追加（整数）
    '**********************************************************************
    Public Overloads Sub WriteFieldAppend(ByRef value As Integer)
        ' 直接StringBuilderに追加せず，WriteFieldAppend(ByRef values As String)を経由する
        Me.WriteFieldAppend(value.ToString)
    End Sub

    '**********************************************************************
    '* フィールドメンバーの追加（整数）
    '**********************************************************************
    Public Overloads Sub WriteFieldAppend(ByRef value As Long)
        ' 直接StringBuilderに追加せず，WriteFieldAppend(ByRef values As String)を経由する
        Me.WriteFieldAppend(value.ToString)
    End Sub

    '**********************************************************************
    '* フィールドメンバーの追加（実数）
    '**********************************************************************
    Public Overloads Sub WriteFieldAppend(ByRef value As Double)
        ' 直接StringBuilderに追加せず，WriteFieldAppend(ByRef values As String)を経由する
        Me.WriteFieldAppend(value.ToString)
    End Sub

    '**********************************************************************
    '* フィールドメンバーの追加（実数）
    '**********************************************************************
    Public Overloads Sub WriteFieldAppend(ByRef value As Decimal)
        ' 直接StringBuilderに追加せず，WriteFieldAppend(ByRef values As String)を経由する
        Me.WriteFieldAppend(value.ToString)
    End Sub

    '**********************************************************************
    '* 出力レコードのクリア（※ 使用しないメソッドなので非公開としている）
    '**********************************************************************
    Protected Friend Overrides Sub InitWrite()
        ' 基底クラスのメソッド呼び出し
        MyBase.InitWrite()
        ' MyBase.InitWrite has already zeroed WriteRows. Clearing _hasField and the buffer here
        ' means fields appended but not ended before a new Open are dropped rather than written
        ' into the new file.
        Me._hasField = False
        ' 出力レコードのクリア
        If (Not (Me._writeLineBuffer.Length) = 0) Then
            Me._writeLineBuffer.Remove(0, Me._writeLineBuffer.Length)
        End If
    End Sub

#End Region

#End Region

#Region " プロテクト関数 "

#End Region

#Region " プライベート関数 "


#End Region

#Region " Interface実装 "

    '**********************************************************************
    '* IDisposable.Dispose()　破棄処理
    '**********************************************************************
    Public Overrides Sub Dispose()
        Try
            ' MyDispose runs inside Try so the base Dispose in Finally still runs if disposing the
            ' stream throws, for example while flushing buffered text.
            Me.MyDispose()
        Finally
            MyBase.Dispose()
        End Try
    End Sub

    '**********************************************************************
    '* 破棄処理本体
    '**********************************************************************
    Private Sub MyDispose()
        If (Not (Me._sWriter) Is Nothing) Then
            Me._sWriter.Dispose()
        End If
    End Sub

#End Region

#Region " プロパティ "

    ''' <summary>
    ''' Stays Nothing until the first Open, and every write method depends on it.
    ''' </summary>
    Private _sWriter As StreamWriter

    ''' <summary>
    ''' Holds the record being built. The single instance is emptied after each record rather than
    ''' replaced.
    ''' </summary>
    Private _writeLineBuffer As New StringBuilder

    ''' <summary>
    ''' True once a field has been added to the current record.
    ''' </summary>
    Private _hasField As Boolean = False

#End Region

End Class

End Namespace

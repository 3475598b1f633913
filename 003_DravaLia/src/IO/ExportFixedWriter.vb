' Builds fixed-width text records by appending fields to a StringBuilder and writes each record
' through a shift_jis StreamWriter, either with a line break (WriteLine) or without one (Write).
' Padding targets a byte width measured with SharedString.GetByteCount rather than a character
' count, so fields that mix single-byte and double-byte characters still fill their width. The
' call order is Open, then any WriteFieldAppend, PadLeft or PadRight calls, then Write or
' WriteLine for each record, and finally Close or Dispose. Open resets WriteRows and the buffer
' through InitWrite.
Imports System.Collections.Generic
Imports System.IO
Imports System.Text

Imports DravaLia.Utility

Namespace IO

''' <summary>
''' 固定長フォーマット - 編集・出力用クラス
''' </summary>
''' <remarks></remarks>
Public Class ExportFixedWriter
    Inherits ExportDataWriter

#Region " メンバー定数定義 "

#End Region

#Region " メンバー変数定義 "

#End Region

#Region " コンストラクタ "

#End Region

#Region " プロパティ "

#End Region

#Region " パブリック関数 "

#Region " Open/Close処理 "

    '**********************************************************************
    '* Open
    '**********************************************************************
    Public Sub Open(ByVal fpath As String, ByVal append As Boolean)
        ' Disposes any earlier writer and clears the pending record before opening, so the
        ' instance can be reused. The encoding is always shift_jis in this overload.
        Me.MyDispose()
        Me.InitWrite()
        Me._sWriter = New StreamWriter(fpath, append, System.Text.Encoding.GetEncoding("shift_jis"))
    End Sub

    '**********************************************************************
    '* Close
    '**********************************************************************
    Public Sub Close()
        If (Not (Me._sWriter) Is Nothing) Then
            Me._sWriter.Close()
        End If
    End Sub

#End Region

#Region " 出力処理 "

    '**********************************************************************
    '* フィールドメンバーへの1レコード出力
    '**********************************************************************
    Public Sub Write()
        ' Writes without a line terminator, so consecutive records run together, and the record
        ' still counts toward WriteRows.
        Me._sWriter.Write(Me._writeLineBuffer.ToString)
        Me.WriteRows += 1
        If (Not (Me._writeLineBuffer.Length) = 0) Then
            Me._writeLineBuffer.Remove(0, Me._writeLineBuffer.Length)
        End If
    End Sub

    '**********************************************************************
    '* フィールドメンバーへの1レコード出力（改行付き）
    '**********************************************************************
    Public Sub WriteLine()
        Me._sWriter.WriteLine(Me._writeLineBuffer.ToString)
        Me.WriteRows += 1
        If (Not (Me._writeLineBuffer.Length) = 0) Then
            Me._writeLineBuffer.Remove(0, Me._writeLineBuffer.Length)
        End If
    End Sub

    '**********************************************************************
    '* フィールドメンバーの追加（文字列）
    '**********************************************************************
    Public Sub WriteFieldAppend(ByRef value As String)
        ' Appends with no padding or truncation, so the caller controls the width.
        Me._writeLineBuffer.Append(value)
    End Sub

    '**********************************************************************
    '* フィールドメンバーの追加（文字列）
    '**********************************************************************
    Public Sub WriteFieldAppendPadLeft(ByRef value As String, ByVal length As Integer)
        Me.WriteFieldAppendPadLeft(value, length, " "c)
    End Sub

    '**********************************************************************
    '* フィールドメンバーの追加（文字列）
    '**********************************************************************
    Public Sub WriteFieldAppendPadLeft(ByVal value As String, ByVal length As Integer, ByVal paddingChar As Char)
        Dim noFillByteCount As Integer
        ' A Nothing value is treated as an empty string, so the field becomes all padding.
        value = If(value, "")
        ' The branch is chosen by the padding character's own byte count: 1 takes the simple path,
        ' and any other count takes the double-byte path.
        If (SharedString.GetByteCount(CType(paddingChar, String)) = 1) Then
            ' 詰め文字が半角の場合
            noFillByteCount = ((SharedString.GetByteCount(value) - value.Length))
            ' The byte count minus the character count gives the extra bytes, and the character
            ' target is reduced by that amount. Example: length 10 and a 4-character value of 6
            ' bytes give PadLeft(8), which is 4 spaces plus 6 bytes, or 10 bytes in all. PadLeft
            ' never truncates, so a wider value is written whole.
            Me._writeLineBuffer.Append(value.PadLeft((length - noFillByteCount), paddingChar))
        Else
            ' 詰め文字が全角の場合

            ' 詰め対象文字列に含まれる半角文字のバイト数を取得する
            noFillByteCount = SharedString.GetByteCount(value) - value.Length
            ' 半角文字のバイト数を含んだ出力領域バイト数の算出
            Dim field_length As Integer = length - noFillByteCount

            ' 出力領域の文字数-対象文字列数-出力領域のバイト数
            Dim isField_length As Boolean = False

            ' field_length minus value.Length equals length minus the value's byte count, which is
            ' the byte gap to fill. Each double-byte padding character covers two bytes, so an odd
            ' gap cannot be filled exactly. A negative gap gives a Mod result of -1 and is not
            ' treated as odd.
            If (field_length - value.Length) Mod 2 = 1 Then
                isField_length = True
            End If

            ' Example with an even gap: length 10 and "ab" give a gap of 8, so field_length
            ' becomes 10 − 4 = 6, and PadLeft adds 4 padding characters, 8 bytes, for 10 in all.
            field_length = field_length - (field_length - value.Length) \ 2 - (If(isField_length, 1, 0))

            Dim strPadLeft As String = value.PadLeft(field_length, paddingChar)

            ' 出力領域と全角文字列を含めたバイト数が1バイト足りないケースが発生する為、
            ' 1バイト足りない場合には先頭に半角スペースを設定し出力文字列帳の調整を行う
            If (SharedString.GetByteCount(strPadLeft) = length - 1) Then
                ' Example with an odd gap: length 9 and "ab" give a gap of 7, so field_length
                ' becomes 9 − 3 − 1 = 5. PadLeft adds 3 padding characters for 8 bytes, which
                ' equals length − 1, so one half-width space is prepended to reach 9.
                strPadLeft = " " & strPadLeft
            End If

            Me._writeLineBuffer.Append(strPadLeft)
        End If
    End Sub

    '**********************************************************************
    '* フィールドメンバーの追加（文字列）
    '**********************************************************************
    Public Sub WriteFieldAppendPadRight(ByRef value As String, ByVal length As Integer)
        Me.WriteFieldAppendPadRight(value, length, " "c)
    End Sub

    '**********************************************************************
    '* フィールドメンバーの追加（文字列）
    '**********************************************************************
    Public Sub WriteFieldAppendPadRight(ByVal value As String, ByVal length As Integer, ByVal paddingChar As Char)
        Dim noFillByteCount As Integer
        value = If(value, "")
        ' Mirrors WriteFieldAppendPadLeft with the padding placed after the value, so the same
        ' byte arithmetic and examples apply.
        If (SharedString.GetByteCount(CType(paddingChar, String)) = 1) Then
            ' 詰め文字が半角の場合
            noFillByteCount = ((SharedString.GetByteCount(value) - value.Length))
            Me._writeLineBuffer.Append(value.PadRight((length - noFillByteCount), paddingChar))
        Else
            ' 詰め文字が全角の場合

            ' 詰め対象文字列に含まれる半角文字のバイト数を取得する
            noFillByteCount = SharedString.GetByteCount(value) - value.Length
            ' 半角文字のバイト数を含んだ出力領域バイト数の算出
            Dim field_length As Integer = length - noFillByteCount

            ' 出力領域の文字数-対象文字列数-出力領域のバイト数
            Dim isField_length As Boolean = False

            If (field_length - value.Length) Mod 2 = 1 Then
                isField_length = True
            End If

            field_length = field_length - (field_length - value.Length) \ 2 - (If(isField_length, 1, 0))

            Dim strPadRight As String = value.PadRight(field_length, paddingChar)

            ' 出力領域と全角文字列を含めたバイト数が1バイト足りないケースが発生する為、
            ' 1バイト足りない場合には末尾に半角スペースを設定し出力文字列帳の調整を行う
            If (SharedString.GetByteCount(strPadRight) = length - 1) Then
                ' In the odd-gap case the extra half-width space goes after the padding, which
                ' keeps the value at the start of the field.
                strPadRight &= " "
            End If

            Me._writeLineBuffer.Append(strPadRight)
        End If
    End Sub

    '**********************************************************************
    '* 出力レコードのクリア（※ 使用しないメソッドなので非公開としている）
    '**********************************************************************
    Protected Friend Overrides Sub InitWrite()
        ' 基底クラスのメソッド呼び出し
        MyBase.InitWrite()
        ' 出力レコードのクリア
        If (Not (Me._writeLineBuffer.Length) = 0) Then
            ' MyBase.InitWrite has already zeroed WriteRows. Clearing the buffer drops an
            ' unfinished record so it is not written into the newly opened file.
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
            ' Try/Finally ensures the base Dispose runs even if disposing the stream throws.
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
    ''' Stays Nothing until Open, and Write and WriteLine use it without a check.
    ''' </summary>
    Private _sWriter As StreamWriter

    Private _writeLineBuffer As New System.Text.StringBuilder

#End Region


End Class

End Namespace

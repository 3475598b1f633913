Imports System.Text

Namespace Utility
    ''' <summary>
    ''' 文字列のバイト数（Shift_JIS）に関する共有ユーティリティ
    ''' </summary>
    Public Class SharedString

        Private Shared ReadOnly _sjis As Encoding = Encoding.GetEncoding("shift_jis")

        ''' <summary>Shift_JIS でのバイト数を返します。</summary>
        Public Shared Function GetByteCount(ByVal s As String) As Integer
            If String.IsNullOrEmpty(s) Then Return 0
            Return _sjis.GetByteCount(s)
        End Function

        ''' <summary>先頭から len バイト（Shift_JIS）以内の文字列を返します。2 バイト文字は分割しません。</summary>
        Public Shared Function ByteSubString(ByVal s As String, ByVal len As Integer) As String
            Return ByteSubString(s, 0, len)
        End Function

        ''' <summary>
        ''' start バイト目から len バイト（Shift_JIS）以内の文字列を返します。
        ''' 範囲の境界にかかる 2 バイト文字は含めません。
        ''' </summary>
        Public Shared Function ByteSubString(ByVal s As String, ByVal start As Integer, ByVal len As Integer) As String
            Return ByteSubStringCore(s, start, len, AddressOf GetByteCount)
        End Function

        ''' <summary>半角文字を 1 バイト、それ以外を 2 バイトとしたバイト数を返します。</summary>
        Public Shared Function GetByteCountUni(ByVal s As String) As Integer
            If String.IsNullOrEmpty(s) Then Return 0
            Dim count As Integer = 0
            For Each c As Char In s
                count += If(IsNarrow(c), 1, 2)
            Next
            Return count
        End Function

        ''' <summary>GetByteCountUni の数え方で先頭から maxBytes バイト以内の文字列を返します。</summary>
        Public Shared Function ByteSubStringUni(ByVal s As String, ByVal maxBytes As Integer) As String
            Return ByteSubStringCore(s, 0, maxBytes, AddressOf GetByteCountUni)
        End Function

        ''' <summary>ASCII と半角カナを半角とみなします。</summary>
        Private Shared Function IsNarrow(ByVal c As Char) As Boolean
            Return AscW(c) <= &H7E OrElse (AscW(c) >= &HFF61 AndAlso AscW(c) <= &HFF9F)
        End Function

        Private Shared Function ByteSubStringCore(ByVal s As String, ByVal start As Integer, ByVal len As Integer,
                                                  ByVal counter As Func(Of String, Integer)) As String
            If String.IsNullOrEmpty(s) Then Return ""
            Dim sb As New StringBuilder
            Dim pos As Integer = 0
            Dim i As Integer = 0
            While i < s.Length
                ' A surrogate pair is one character of the text.
                Dim size As Integer = If(Char.IsHighSurrogate(s(i)) AndAlso i + 1 < s.Length, 2, 1)
                Dim ch As String = s.Substring(i, size)
                Dim bytes As Integer = counter(ch)
                If pos >= start Then
                    If pos + bytes > start + len Then Exit While
                    sb.Append(ch)
                End If
                pos += bytes
                i += size
            End While
            Return sb.ToString
        End Function

    End Class
End Namespace

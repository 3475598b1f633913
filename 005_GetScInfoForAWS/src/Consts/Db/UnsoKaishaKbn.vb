' Turns carrier codes "0", "2" and "3" into full names, short names and display colours, and reads
' a carrier code from the first character of a longer type value. GetShortName and GetColor call
' themselves again with code "0" when given missing input, and GetNameByOkurijoSyubetu passes the
' extracted code into GetName. Option Compare Text makes each Select Case match ignore case.
Option Compare Text

Namespace Consts.Db
Public Class UnsoKaishaKbn
    Public Const GALDENEX As String = "0"
    Public Const SEINO As String = "2"
    Public Const SAGAWA As String = "3"

    ''' <summary>
    ''' Nothing compares equal to an empty string, which matches no Case, so Nothing, an empty
    ''' string and any unlisted code such as "1" all get the undefined-carrier text.
    ''' </summary>
    Public Shared Function GetName(ByVal UnsoKaishaKbn As String) As String
        Select Case UnsoKaishaKbn
            Case GALDENEX
                Return "ヤマト運輸"
            Case SAGAWA
                Return "佐川急便"
            Case SEINO
                Return "西濃運輸"
            Case Else
                Return "未定義の運送会社"
        End Select
    End Function

    Public Shared Function GetShortName(ByVal UnsoKaishaKbn As String) As String
        ' Nothing or an empty code counts as Galdenex here.
        If String.IsNullOrEmpty(UnsoKaishaKbn) Then
            Return GetShortName(GALDENEX)
        End If
        Select Case UnsoKaishaKbn
            Case GALDENEX
                Return "ヤマト"
            Case SAGAWA
                Return "佐川"
            Case SEINO
                Return "西濃"
            Case Else
                Return "未定義"
        End Select
    End Function

    Public Shared Function GetColor(ByVal UnsoKaishaKbn As String, ByRef clr As System.Drawing.Color) As Boolean
        ' Only Nothing maps to Galdenex. An empty or unknown code returns False and leaves clr
        ' unchanged.
        If UnsoKaishaKbn Is Nothing Then
            Return GetColor(GALDENEX, clr)
        End If
        Select Case UnsoKaishaKbn
            Case GALDENEX
                clr = System.Drawing.Color.Green
                Return True
            Case SAGAWA
                clr = System.Drawing.Color.LightBlue
                Return True
            Case SEINO
                clr = System.Drawing.Color.LightSalmon
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Values shorter than three characters are left-padded with zeros before the first character
    ''' is taken: "12" becomes "012" and yields "0", while "301" yields "3". An empty value yields
    ''' "0"; value must not be Nothing, since its Length is read.
    ''' </summary>
    Public Shared Function GetCodeByOkurijoSyubetu(ByVal value As String) As String
        Dim result = value
        If value.Length < 3 Then
            result = value.PadLeft(3, "0"c)
        End If
        Return result.Substring(0, 1)
    End Function

    ''' <summary>
    ''' Example: "2" pads to "002", so the name returned is the one for code "0".
    ''' </summary>
    Public Shared Function GetNameByOkurijoSyubetu(ByVal value As String) As String
        Return GetName(GetCodeByOkurijoSyubetu(value))
    End Function

    Public Shared Function IsGaldenex(ByVal code As String) As Boolean
        ' An empty string counts as Galdenex. Contains compares exactly, ignoring Option Compare
        ' Text, so Nothing does not match.
        Return New String() {"", UnsoKaishaKbn.GALDENEX}.Contains(code)
    End Function
End Class
End Namespace

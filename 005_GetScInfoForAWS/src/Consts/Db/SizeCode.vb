' Converts between parcel size codes ("60" to "160") and two-digit unit codes ("01" to "06"), and
' names size codes in Japanese. GetSizeByUnitSize and GetUnitSize are inverses over those six
' pairs; any input outside them maps to an empty string.
Option Compare Text
Namespace Consts.Db
Public Class SizeCode
    ' Sサイズマスタークラス

    'キーエンス名
    Public Const SIZE60 As String = "60"                   '60サイズ
    Public Const SIZE80 As String = "80"                   '80サイズ
    Public Const SIZE100 As String = "100"                 '100サイズ
    Public Const SIZE120 As String = "120"                 '120サイズ
    Public Const SIZE140 As String = "140"                 '140サイズ
    Public Const SIZE160 As String = "160"                 '160サイズ
    ''' <summary>
    ''' SIZE60_QR shares the 60-size label but appears in no conversion or GetName case, so every
    ''' method here returns "" for "1".
    ''' </summary>
    Public Const SIZE60_QR As String = "1"                 '60サイズ
    ' 送り状枚数サイズ単位変換マップ用
    Public Const UNIT_SIZE60 As String = "01"
    Public Const UNIT_SIZE80 As String = "02"
    Public Const UNIT_SIZE100 As String = "03"
    Public Const UNIT_SIZE120 As String = "04"
    Public Const UNIT_SIZE140 As String = "05"
    Public Const UNIT_SIZE160 As String = "06"

#Region "String"               '名前
    Public Shared Function GetName(ByVal sizeCode As String) As String
        If sizeCode Is Nothing Then
            Return ""
        End If
        Select Case sizeCode
            Case SIZE60
                Return "60サイズ"
            Case SIZE80
                Return "80サイズ"
            Case SIZE100
                Return "100サイズ"
            Case SIZE120
                Return "120サイズ"
            Case SIZE140
                Return "140サイズ"
            Case SIZE160
                Return "160サイズ"
            Case Else
                Return ""
        End Select
    End Function
#End Region

#Region "単位マップからの変換"
    ''' <summary>
    ''' 送り状枚数サイズ単位からサイズへ変換
    ''' </summary>
    ''' <param name="unitSize">単位サイズ</param>
    ''' <returns>サイズ（KAKO_SYUKA_M)</returns>
    ''' <remarks></remarks>
    Public Shared Function GetSizeByUnitSize(ByVal unitSize As String, Optional ByVal okurijoSyubetu As String = "") As String
        ' Starts empty so an unmatched unitSize, or the early return, yields "".
        Dim o_size As String = ""

        ' Slip types "3" and "6" always give an empty size, whatever unitSize is; the default ""
        ' skips this check.
        If okurijoSyubetu = "3" OrElse okurijoSyubetu = "6" Then
            Return o_size
        End If

        ' Example: "03" gives "100"; "3" has no leading zero and gives "", since the match is on
        ' the whole string.
        Select Case unitSize
            Case UNIT_SIZE60        '60サイズ
                o_size = SizeCode.SIZE60
            Case UNIT_SIZE80        '80サイズ
                o_size = SizeCode.SIZE80
            Case UNIT_SIZE100
                o_size = SizeCode.SIZE100
            Case UNIT_SIZE120
                o_size = SizeCode.SIZE120
            Case UNIT_SIZE140
                o_size = SizeCode.SIZE140
            Case UNIT_SIZE160
                o_size = SizeCode.SIZE160
        End Select

        Return o_size
    End Function

    ''' <summary>
    ''' サイズから送り状枚数サイズ単位へ変換
    ''' </summary>
    ''' <param name="size">サイズ</param>
    ''' <returns>単位サイズ（OKURIJO_MAISU_M)</returns>
    ''' <remarks></remarks>
    Public Shared Function GetUnitSize(ByVal size As String) As String

        Dim uSize As String = ""

        ' Example: "100" gives "03", the reverse of GetSizeByUnitSize; an unlisted size such as
        ' "180" gives "".
        Select Case size
            Case SizeCode.SIZE60        '60サイズ
                uSize = UNIT_SIZE60
            Case SizeCode.SIZE80        '80サイズ
                uSize = UNIT_SIZE80
            Case SizeCode.SIZE100
                uSize = UNIT_SIZE100
            Case SizeCode.SIZE120
                uSize = UNIT_SIZE120
            Case SizeCode.SIZE140
                uSize = UNIT_SIZE140
            Case SizeCode.SIZE160
                uSize = UNIT_SIZE160
        End Select

        Return uSize
    End Function
#End Region

End Class
End Namespace

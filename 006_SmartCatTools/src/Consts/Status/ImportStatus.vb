' Import status codes "0" to "3" (alert, import error, normal, needs confirmation), with a lookup
' from a code to its Japanese display name.
Namespace Consts.Status
''' <summary>
''' 取込ステータス定数クラス
''' </summary>
''' <remarks></remarks>
Public Class ImportStatus

    ''' <summary>警告</summary>
    Public Const ALERT As String = "0"

    ''' <summary>異常(取込)</summary>
    Public Const ERR As String = "1"

    ''' <summary>正常</summary>
    Public Const NOMAL As String = "2"

    ''' <summary>要確認(分類対象なし等)</summary>
    Public Const CONFIRM As String = "3"

    ''' <summary>
    ''' 取込ステータスの取込ステータス名称を取得する
    ''' </summary>
    ''' <param name="importStatus">取込ステータス</param>
    ''' <returns>取込ステータス名称</returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function GetName( _
                                    ByVal importStatus As String) As String

        ' Only Nothing is caught here. An empty string falls through to Case Else, so it and any
        ' unknown code such as "4" also give an empty name.
        If importStatus Is Nothing Then Return ""

        Select Case importStatus
            Case ALERT
                Return "警告"
            Case ERR
                Return "異常(取込)"
            Case NOMAL
                Return "正常"
            Case CONFIRM
                Return "要確認"
            Case Else
                Return ""
        End Select
    End Function
End Class
End Namespace

Namespace Consts.Status
''' <summary>
''' Two groups reuse the values "0" to "2": layout-change source and output pattern. A bare value
''' does not show its group.
''' </summary>
Public Class layoutPattern

    '***** レイアウト変更 *****
    ''' <summary> レイアウト新規作成 </summary>
    Public Const HENKO_KAHI_FLG_SINKI As String = "0"

    ''' <summary> 基本レイアウトからレイアウト作成 </summary>
    Public Const HENKO_KAHI_FLG_KIHON As String = "1"

    ''' <summary> ユーザーレイアウトからレイアウト作成 </summary>
    Public Const HENKO_KAHI_FLG_USER As String = "2"

    '***** レイアウト出力パターン *****

    ''' <summary> 標準 </summary>
    Public Const StandardKbn As String = "0"

    ''' <summary> 郵便 </summary>
    Public Const EcatKbn As String = "1"

    ''' <summary> 業界標準B2 </summary>
    Public Const B2Kbn As String = "2"

    ''' <summary> eコレスFrom-A伝票対応レイアウト(ver2) </summary>
    Public Const Ehiden2Kbn As String = "3"

End Class
End Namespace

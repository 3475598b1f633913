' Names database sequences by their SQL identifiers, plus one integer setting.
Namespace Consts.Db
Public Class Sequence

    ''' <summary>
    ''' Unquoted, PostgreSQL folds these upper-case names to lower case; quoted, they must match the
    ''' stored name exactly.
    ''' </summary>
    Public Const T_SYUKA_SIJI_KAISU As String = "T_SYUKA_SIJI_KAISU"
    Public Const L_NHS_MST_IMP_KAISU As String = "L_NHS_MST_IMP_KAISU"
    Public Const L_HIN_MST_IMP_KAISU As String = "L_HIN_MST_IMP_KAISU"
    Public Const L_TIS_MST_IMP_KAISU As String = "L_TIS_MST_IMP_KAISU"
    Public Const M_HANYO_M_UPD_SEQ As String = "M_HANYO_M_UPD_SEQ"
    Public Const TORIKOMI_RIREKI_SEQ As String = "TORIKOMI_RIREKI_SEQ"
    Public Const OKURIJO_HAKO_SEQ As String = "OKURIJO_HAKO_SEQ"
    Public Const SYUKA_YOTEI_STRK_SEQ As String = "SYUKA_YOTEI_STRK_SEQ"
    Public Const SYUKA_KEKA_STRK_SEQ As String = "SYUKA_KEKA_STRK_SEQ"

    ''' <summary>
    ''' Two names carry the public schema prefix; the others resolve through the connection's
    ''' search_path, so they may resolve differently if that path changes.
    ''' </summary>
    Public Const SIWAKE_IMP_SEQ As String = "public.SIWAKE_IMP_SEQ"
    Public Const SIWAKE_SAGAWA_IMP_SEQ As String = "SIWAKE_SAGAWA_IMP_SEQ"
    Public Const SIWAKE_SEINO_IMP_SEQ As String = "SIWAKE_SEINO_IMP_SEQ"
    Public Const EIGYOSHO_IMP_SEQ As String = "public.EIGYOSHO_IMP_SEQ"

    '取込み履歴
    Public Const NHS_TORIKOMI_RIREKI_SEQ As String = "NHS_TORIKOMI_RIREKI_SEQ"
    Public Const TIS_TORIKOMI_RIREKI_SEQ As String = "TIS_TORIKOMI_RIREKI_SEQ"
    Public Const HIN_TORIKOMI_RIREKI_SEQ As String = "HIN_TORIKOMI_RIREKI_SEQ"
    ''' <summary>
    ''' An Integer, not a sequence name, unlike every other member here.
    ''' </summary>
    Public Const RIREKI_KETA As Integer = 9

    Public Const L_ITEM_MST_IMP_KAISU As String = "L_ITEM_MST_IMP_KAISU"
    Public Const ITEM_TORIKOMI_RIREKI_SEQ As String = "ITEM_TORIKOMI_RIREKI_SEQ"

End Class
End Namespace

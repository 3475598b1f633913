' Names counters as string constants, such as shipping-instruction runs, master import runs and
' per-file import serials. It also holds one Integer, RIREKI_KETA, which gives a digit count of 9.
' Three of the names, SIWAKE_IMP_SEQ, EIGYOSHO_IMP_SEQ and NIUKETEISHI_IMP_SEQ, carry a "public."
' prefix while the rest are bare, so anything that inserts these names into text gets the
' qualified form for those three only. The values are Const and are substituted where used, so
' callers must be rebuilt after an edit.
Namespace Consts.Db
''' <summary>
''' The class declares nothing but Const members, so each one is read as Sequence.NAME without an
''' instance.
''' </summary>
Public Class Sequence
    ''' <summary>出荷指示回数</summary>
    Public Const T_SYUKA_SIJI_KAISU As String = "T_SYUKA_SIJI_KAISU"
    ''' <summary>ヤマト料金取込回数</summary>
    Public Const L_NHS_MST_IMP_KAISU As String = "L_NHS_MST_IMP_KAISU"
    ''' <summary>ヤマト品名取込回数</summary>
    Public Const L_HIN_MST_IMP_KAISU As String = "L_HIN_MST_IMP_KAISU"
    ''' <summary>メール便単価マスタ取込回数</summary>
    Public Const L_TIS_MST_IMP_KAISU As String = "L_TIS_MST_IMP_KAISU"
    ''' <summary>汎用マスタの更新シーケンス</summary>
    Public Const M_HANYO_M_UPD_SEQ As String = "M_HANYO_M_UPD_SEQ"
    ''' <summary>各取込履歴部の連番通し</summary>
    Public Const TORIKOMI_RIREKI_SEQ As String = "TORIKOMI_RIREKI_SEQ"
    ''' <summary>メール配信の１オーダーを番号で管理するためのシーケンス</summary>
    Public Const OKURIJO_HAKO_SEQ As String = "OKURIJO_HAKO_SEQ"
    ''' <summary>本棚照合 出荷指示テンポラリ</summary>
    Public Const SYUKA_YOTEI_STRK_SEQ As String = "SYUKA_YOTEI_STRK_SEQ"
    ''' <summary>本棚照合 集品結果テンポラリ</summary>
    Public Const SYUKA_KEKA_STRK_SEQ As String = "SYUKA_KEKA_STRK_SEQ"
    ''' <summary>出荷予定ファイルの連番通し</summary>
    Public Const SIWAKE_IMP_SEQ As String = "public.SIWAKE_IMP_SEQ"
    ''' <summary>佐川仕分けファイルの連番通し</summary>
    Public Const SIWAKE_SAGAWA_IMP_SEQ As String = "SIWAKE_SAGAWA_IMP_SEQ"
    ''' <summary>仕分けの連番通し</summary>
    Public Const SIWAKE_SEINO_IMP_SEQ As String = "SIWAKE_SEINO_IMP_SEQ"
    ''' <summary>ＮＨＳマスター取込シーケンス</summary>
    Public Const EIGYOSHO_IMP_SEQ As String = "public.EIGYOSHO_IMP_SEQ"
    ''' <summary>取込履歴管理部のＮＨＳマスター用シーケンス</summary>
    Public Const NHS_TORIKOMI_RIREKI_SEQ As String = "NHS_TORIKOMI_RIREKI_SEQ"
    ''' <summary>取込履歴管理部のＴＩＳマスター用シーケンス</summary>
    Public Const TIS_TORIKOMI_RIREKI_SEQ As String = "TIS_TORIKOMI_RIREKI_SEQ"
    ''' <summary>取込履歴管理部の品名マスター用シーケンス</summary>
    Public Const HIN_TORIKOMI_RIREKI_SEQ As String = "HIN_TORIKOMI_RIREKI_SEQ"
    ''' <summary>取込履歴番号の桁数</summary>
    Public Const RIREKI_KETA As Integer = 9

    ''' <summary>受入停止マスター情報同期のシーケンス</summary>
    Public Const L_ITEM_MST_IMP_KAISU As String = "L_ITEM_MST_IMP_KAISU"
    ''' <summary>受入停止マスター更新の取込履歴部連番通し</summary>
    Public Const ITEM_TORIKOMI_RIREKI_SEQ As String = "ITEM_TORIKOMI_RIREKI_SEQ"

    ''' <summary>52 注意喚起の連番</summary>
    Public Const SIWAKE_JP_IMP_SEQ As String = "SIWAKE_JP_IMP_SEQ"

    ''' <summary>164 受入停止マスターの連番</summary>
    Public Const NIUKETEISHI_IMP_SEQ As String = "public.NIUKETEISHI_IMP_SEQ"
    ''' <summary>164 発日変換マスターの連番</summary>
    Public Const HATUCHI_HANTEI_IMP_SEQ As String = "HATUCHI_HANTEI_IMP_SEQ"
    ''' <summary>164 クロネコ・由パケット変換先マスターの連番</summary>
    Public Const KYP_HENKANSAKI_IMP_SEQ As String = "KYP_HENKANSAKI_IMP_SEQ"
    ''' <summary>164 事業所マスターの連番</summary>
    Public Const JIGYOSYO_IMP_SEQ As String = "JIGYOSYO_IMP_SEQ"
End Class
End Namespace

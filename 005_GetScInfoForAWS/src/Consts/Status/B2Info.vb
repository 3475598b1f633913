' Collects table-name strings, a fixed masking string, status enumerations for user information
' and XML receipt, function return codes and a structure of customer flags. Nothing here runs;
' callers compare results and states against these values.
Namespace Consts.Status
Public Class B2Info

    Public Const TB_SYS_INFO As String = "SystemErrorResponse"                              '<| システム情報テーブル
    Public Const DummyPass As String = "********************"
    Public Const TB_USER_INFO As String = "ユーザ情報管理テーブル"                            '<| ユーザ情報(このアプリの設定配下)
    Public Const TB_SEIKYUU_MST As String = "請求先マスタ"                                   '<| B2
    Public Const TB_KOKYAKU_MST As String = "顧客情報マスタ"                                 '<| B2
    Public Const TB_PAYMENT_INFO As String = "ペイメント加盟店番号"                          '<| B2
    Public Const TB_UNCHIN_MST As String = "運賃マスタ"                                      '<| B2
    Public Const TB_UCHITAIB_INFO As String = "地帯別運賃"                                   '<| B2
    Public Const TB_UTOKUTEI_INFO As String = "特定運賃"                                     '<| B2

    '<| ユーザ情報管理テーブルの状態
    Public Enum XML_STATUS
        Status_OK = 0           '<| 問題なし
        ''' <summary>
        ''' Members without a value count up from the one before, so Status_NotUser is 1 and
        ''' Status_Meintenance is 6; the explicit 9, 99 and 90 leave gaps between the codes.
        ''' </summary>
        Status_NotUser          '<| ユーザー無し
        Status_ReDownLoad       '<| 再ダウンロード(他で使用中)
        Status_FirstUse         '<| 初回利用(パスワード未発行)
        Status_Stop             '<| 利用停止指示有り
        Status_NotB2User        '<| B2クラウドの利用者では無い
        Status_Meintenance      '<| B2クラウドメンテナンス中
        Status_DelUser = 9      '<| ユーザー削除済み
        Status_SysErr = 99      '<| システムエラー ※このアプリでは定義していない(メンテの時に使われる)
        Status_EtcErr = 90      '<| その他エラー
    End Enum

    '<| xml受信状態取得フラグ
    Public Enum RecvXmlCheckState
        Correct = 0     '<| 正常終了
        ''' <summary>
        ''' NG takes 1 by counting up from Correct; Err and Etc are fixed at -1 and 9.
        ''' </summary>
        NG              '<| 関数中でエラーでは無いが、処理失敗
        Err = -1        '<| エラー
        Etc = 9         '<| その他
    End Enum

    '<| 関数の戻り値
    Public Enum RETURN_TYPE
        SUCCESS = 0                     '<| 成功
        ERR = -1                        '<| 一般エラー
        TIMEOUT_ERR = -2                '<| タイムアウトエラー
    End Enum

    '***** 顧客情報 *****
    Public Structure KOKYAKU_INFO
        ''' <summary>
        ''' Every field starts as Nothing, and because this is a Structure the whole set is copied
        ''' on assignment.
        ''' </summary>
        Public EM_FLG As String
        Public COLLECT_FLG As String
        Public CARD_PAYMENT_FLG As String
        Public STORAGE_AGE_FLG As String
        Public E_MONEY_FLG As String
    End Structure
End Class
End Namespace

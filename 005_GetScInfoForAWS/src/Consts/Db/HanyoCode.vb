' Holds string constants used as keys into a general-purpose code table, plus small classes of
' fixed code values whose shared helpers turn codes into Japanese display names or normalized
' codes. GetMethod joins three customer flags into a key and returns a payment-method code, which
' CollectSiharaiMethod.GetName can then label. The GetName helpers return an empty string for
' Nothing or unknown codes, while GetMethod returns Nothing. Option Compare Text makes the string
' Select Case and <> comparisons in this file compare as text, ignoring case and character width,
' so a full-width "２" matches "2".
Option Compare Text

Namespace Consts.Db

    ''' <summary>
    ''' 汎用コード定数
    ''' </summary>
    Public Class HanyoCode

        ''' <summary>
        ''' Each key below is a Public Const, so its text is copied into every caller at compile
        ''' time and changing a value means recompiling the code that uses it. The string value, not
        ''' the constant name, is the key text, and for most keys here the two are identical.
        ''' </summary>
        Public Const USE_TOMEOKI_SP As String = "USE_TOMEOKI_SP"


        Public Const ACTIVATION_MODE As String = "ACTIVATION_MODE"

        ''' <summary>
        ''' DIK_HARAIHYO_TYPE and DIK_HARAIHYO_CLASS are two separate keys that differ only in their
        ''' last word, so each must be used where its own entry is meant.
        ''' </summary>
        Public Const DIK_HARAIHYO_TYPE As String = "DIK_HARAIHYO_TYPE"

        Public Const DIK_HARAIHYO_CLASS As String = "DIK_HARAIHYO_CLASS"

        ''' <summary>
        ''' The DIK_ prefix shared by the keys from DIK_HARAIHYO_TYPE down to DIK_INSI_CHK_KINGAKU
        ''' is part of the key text, not only part of the constant name.
        ''' </summary>
        Public Const DIK_KIGEN_DAYS As String = "DIK_KIGEN_DAYS"

        ''' <summary>口座番号（販売店口座番号）</summary>
        Public Const DIK_KOZA_BANGO As String = "DIK_KOZA_BANGO"


        Public Const DIK_MONEY_QR_URL As String = "DIK_MONEY_QR_URL"


        Public Const DIK_INSI_CHK_KINGAKU As String = "DIK_INSI_CHK_KINGAKU"

        ''' <summary>
        ''' UNIT_MODE is a separate key from UNIT_SURYO_MODE further down, even though the names
        ''' look alike.
        ''' </summary>
        Public Const UNIT_MODE As String = "UNIT_MODE"

        Public Const DUMMY_SYUKA_KYOTEN As String = "DUMMY_SYUKA_KYOTEN"

        ''' <summary>
        ''' DUMMY_UNCHIN_SKS_CODE, UNCHIN_SKS_CODE and AT_UNCHIN_SKS_CODE are three distinct keys,
        ''' each naming its own entry.
        ''' </summary>
        Public Const DUMMY_UNCHIN_SKS_CODE As String = "DUMMY_UNCHIN_SKS_CODE"

        ''' <summary>初期荷主コード( GetBddfPakage 用 )</summary>
        Public Const SIN_NINUSI_CODE_NEKOPOSU As String = "SIN_NINUSI_CODE_NEKOPOSU"

        ''' <summary>仮登録用、クロネコマイページURL</summary>
        Public Const KURONEKO_MYPAGE_URL As String = "KURONEKO_MYPAGE_URL"

        ''' <summary>クロネコメール便営業所コード検索</summary>
        Public Const KURONEKO_EIGYOSHO_SEARCH As String = "KURONEKO_EIGYOSHO_SEARCH"

        ''' <summary>送り状枠管理数量のチェック日数</summary>
        Public Const OKURIJOWAKU_CHK_DAY As String = "OKURIJOWAKU_CHK_DAY"

        ''' <summary>送り状枠管理数量の残数のチェック割合</summary>
        Public Const OKURIJOWAKU_CHK_PERCENT As String = "OKURIJOWAKU_CHK_PERCENT"

        ''' <summary>マスターパックデータ、マスターパックデータチェック用日数</summary>
        Public Const MASTERPACK_CHK_DAY As String = "MASTERPACK_CHK_DAY"

        ''' <summary>B2API連携の処理におけるGS1-128形式の送り状バーコード印字機能を使用するか（0：使用しない、1：使用する）</summary>
        Public Const USE_VB_BARCODE As String = "USE_VB_BARCODE"

        ''' <summary>回収データ取込み 完全一致データ削除・更新区分</summary>
        Public Const COLLECT_DELETE_KBN As String = "COLLECT_DELETE_KBN"

        ''' <summary>回収データ取込み不存在金額は計上区分</summary>
        Public Const NOT_COLLECT_KINGAKU_CHK As String = "NOT_COLLECT_KINGAKU_CHK"

        ''' <summary>出荷予定リスト一覧の送り先で非表示にする設定</summary>
        Public Const SYUKAYOTEI_OUTPUT_DEST As String = "SYUKAYOTEI_OUTPUT_DEST"

        ''' <summary>出荷指示Ｑコードで送り状番号をコード128で印字するか（0：印字しない、1：印字する）</summary>
        Public Const USE_CODE128_SIWAKE As String = "USE_CODE128_SIWAKE"

        ''' <summary>出荷指示Ｑコードの複数行目の個数上限</summary>
        Public Const KOBETSU_HAKO_MAISU_LIMIT As String = "KOBETSU_HAKO_MAISU_LIMIT"

        ''' <summary>送り状種別クール区分(NEKOPOS以外)</summary>
        Public Const COOL_KBN As String = "COOL_KBN"

        ''' <summary>商品サイズリスト</summary>
        Public Const SHOHIN_SIZE_LIST As String = "SHOHIN_SIZE_LIST"

        ''' <summary>納品指定時間区分</summary>
        Public Const NOHIN_SITEI_TIME_KBN As String = "NOHIN_SITEI_TIME_KBN"


        ''' <summary>クロネコ送り状リスト並び順序の項目</summary>
        Public Const OKURIJO_SORT_ITEM_LIST As String = "OKURIJO_SORT_ITEM_LIST"


        ''' <summary>クロネコ用メール一覧並び順序の項目</summary>
        Public Const MAIL_SORT_ITEM_LIST As String = "OKURIJO_SORT_ITEM_LIST"

        ''' <summary>年月日・時分検索、年月日・時分・秒検索</summary>
        Public Const SEARCH_KEY_LIST As String = "SEARCH_KEY_LIST"

        ''' <summary>金額DBアイテム(現金、CD、電子マネー、後払い)を設定する。</summary>
        Public Const KINGAKU_DBITEM As String = "KINGAKU_DBITEM"

        ''' <summary>送り先、荷主のパターンリスト</summary>
        Public Const SYUKA_EXP_PATTERN_LIST As String = "SYUKA_EXP_PATTERN_LIST"

        ''' <summary>表記される入力方法</summary>
        Public Const INPUT_TYPE As String = "INPUT_TYPE"

        ''' <summary>個口印字対象区分</summary>
        Public Const KOGUCHI_PRINT_KBN As String = "KOGUCHI_PRINT_KBN"

        ''' <summary>ファイル種別</summary>
        Public Const FILE_TYPE As String = "FILE_TYPE"

        ''' <summary>取込みレイアウト</summary>
        Public Const IMPORT_LAYOUT As String = "IMPORT_LAYOUT"

        ''' <summary>取込み処理区分</summary>
        Public Const IMPORT_SYORI_KBN As String = "IMPORT_SYORI_KBN"

        ''' <summary>出荷予定一覧様式</summary>
        Public Const SYUKA_YOTEI_OUTPUT_TYPE_LIST As String = "SYUKA_YOTEI_OUTPUT_TYPE_LIST"

        ''' <summary>
        ''' The _LIST suffix is part of the text, so this key and MST_HAKO_OTODOKE_YOTEI_DATE
        ''' further down name two different entries.
        ''' </summary>
        Public Const MST_HAKO_OTODOKE_YOTEI_DATE_LIST As String = "MST_HAKO_OTODOKE_YOTEI_DATE_LIST"

        ''' <summary>指定時間</summary>
        Public Const HENKAN_SITEI_TIME As String = "HENKAN_TBL_SITEI_TIME"

        Public Const SERVICE_LEVEL As String = "SERVICE_LEVEL"

        ''' <summary>Ｓメール予定日データテーブル</summary>
        Public Const SMAIL_YOTEI_DATE_TABLE As String = "SMAIL_YOTEI_DATE_TABLE"

        ''' <summary>商品コードテーブル</summary>
        Public Const SIZE_CODE As String = "SIZE_CD_TABLE"

        ''' <summary>問い合わせ種別</summary>
        Public Const TOIAWASE_SHOHIN_TYPE As String = "TOIAWASE_SHOHIN_TYPE"

        ''' <summary>エラー種別（配達店から取得)</summary>
        Public Const TOIAWASE_ERROR_CD As String = "TOIAWASE_ERROR_CD"

        '問合せテーブル・ステータス
        Public Const TOIAWASE_STATUS_TK As String = "TOIAWASE_STATUS_TK"

        ''' <summary>
        ''' This key sits with TOIAWASE_STATUS_TK under the status heading above, and the two differ
        ''' only in their suffix.
        ''' </summary>
        Public Const TOIAWASE_STATUS_MAIL As String = "TOIAWASE_STATUS_MAIL"

        '配達状況テーブル
        Public Const HATTEN_INFO As String = "HATTEN_INFO"

        ''' <summary>
        ''' NHS_KEISYO, TIS_KEISYO and CMS_KEISYO share the _KEISYO suffix and differ only in their
        ''' three-letter prefix, so each is a separate entry.
        ''' </summary>
        Public Const NHS_KEISYO As String = "NHS_KEISYO"


        Public Const TIS_KEISYO As String = "TIS_KEISYO"

        Public Const CMS_KEISYO As String = "CMS_KEISYO"

        ''' <summary>空送りデータ保持日数</summary>
        Public Const HAKOZUMI_HOJI_DATE As String = "HAKOZUMI_HOJI_DATE"

        ''' <summary>荷物取消データ保持日数</summary>
        Public Const MIHAKO_HOJI_DATE As String = "MIHAKO_HOJI_DATE"

        ''' <summary>消費税率</summary>
        Public Const SYOHIZEI As String = "SYOHIZEI"

        ''' <summary>
        ''' SHOHIN_SIZE_SET is a different key from SHOHIN_SIZE_LIST above.
        ''' </summary>
        Public Const SHOHIN_SIZE_SET As String = "SHOHIN_SIZE_SET"

        ''' <summary>出荷履歴表示件数</summary>
        Public Const RIREKI_SHOW_COUNT As String = "RIREKI_SHOW_COUNT"

        ''' <summary>送り状番号採番タイミング</summary>
        Public Const OKURIJO_SAIBAN As String = "OKURIJO_SAIBAN"

        ''' <summary>出荷日セット</summary>
        Public Const SYUKA_DATE_SET As String = "SYUKA_DATE_SET"

        ''' <summary>受付日時印字区分</summary>
        Public Const UKETUKEBI_INJI As String = "UKETUKEBI_INJI"

        ''' <summary>使用する送り状プリンタ種別</summary>
        Public Const USE_PRINTER_TYPE As String = "USE_PRINTER_TYPE"

        ''' <summary>お届け予定日チェック区分</summary>
        Public Const OTODOKE_YOTEI_DATE_CHK As String = "OTODOKE_YOTEI_DATE_CHK"

        ''' <summary>お届け予定日セット </summary>
        Public Const OTODOKE_YOTEI_DATE_SET As String = "OTODOKE_YOTEI_DATE_SET"

        ''' <summary>取込実行パターン </summary>
        Public Const IMPORT_PATTERN As String = "IMPORT_PATTERN"

        ''' <summary>クロネコ送り状リスト第一キー</summary>
        Public Const OKURIJO_SORT_ITEM1 As String = "OKURIJO_SORT_ITEM1"

        ''' <summary>クロネコ送り状リスト第二キー</summary>
        Public Const OKURIJO_SORT_ITEM2 As String = "OKURIJO_SORT_ITEM2"

        ''' <summary>クロネコ送り状リスト第三キー</summary>
        Public Const OKURIJO_SORT_ITEM3 As String = "OKURIJO_SORT_ITEM3"

        ''' <summary>クロネコ用メール一覧第一キー</summary>
        Public Const MAIL_SORT_ITEM1 As String = "MAIL_SORT_ITEM1"

        ''' <summary>クロネコ用メール一覧第二キー</summary>
        Public Const MAIL_SORT_ITEM2 As String = "MAIL_SORT_ITEM2"

        ''' <summary>クロネコ用メール一覧第三キー</summary>
        Public Const MAIL_SORT_ITEM3 As String = "MAIL_SORT_ITEM3"

        ''' <summary>システムパスワード</summary>
        Public Const SYSTEM_PASSWORD As String = "SYSTEM_PASSWORD"

        ''' <summary>ファイル管理単位</summary>
        Public Const DIVIDE_SYUKA_YOTEI_FILE As String = "DIVIDE_SYUKA_YOTEI_FILE"

        ''' <summary>
        ''' MKanriEntityItem also has a constant named USE_YUBIN7, but its value there is "1", a
        ''' setting value, while this one is key text. Always qualify the name with its class.
        ''' </summary>
        Public Const USE_YUBIN7 As String = "USE_YUBIN7"

        ''' <summary>一覧抽出小計・合計キー1</summary>
        Public Const SEARCH_KEY1 As String = "SEARCH_KEY1"

        ''' <summary>一覧抽出小計・合計キー2</summary>
        Public Const SEARCH_KEY2 As String = "SEARCH_KEY2"

        ''' <summary>一覧抽出小計・合計キー3</summary>
        Public Const SEARCH_KEY3 As String = "SEARCH_KEY3"

        ''' <summary>一覧抽出小計・合計キー4</summary>
        Public Const SEARCH_KEY4 As String = "SEARCH_KEY4"

        ''' <summary>一覧抽出小計・合計キー5</summary>
        Public Const SEARCH_KEY5 As String = "SEARCH_KEY5"

        ''' <summary>
        ''' The five NOHINSYO_KINGAKU_WAKU keys, like SEARCH_KEY1 to SEARCH_KEY5 above, are numbered
        ''' slots with one constant per slot, so a sixth slot would need its own constant.
        ''' </summary>
        Public Const NOHINSYO_KINGAKU_WAKU1 As String = "NOHINSYO_KINGAKU_WAKU1"

        Public Const NOHINSYO_KINGAKU_WAKU2 As String = "NOHINSYO_KINGAKU_WAKU2"

        Public Const NOHINSYO_KINGAKU_WAKU3 As String = "NOHINSYO_KINGAKU_WAKU3"

        Public Const NOHINSYO_KINGAKU_WAKU4 As String = "NOHINSYO_KINGAKU_WAKU4"

        Public Const NOHINSYO_KINGAKU_WAKU5 As String = "NOHINSYO_KINGAKU_WAKU5"

        ''' <summary>NEKOPOS送り先、荷主パターン</summary>
        Public Const SYUKA_EXP_PATTERN As String = "SYUKA_EXP_PATTERN"

        ''' <summary>クロネコマイページを印刷設定モードに開く</summary>
        Public Const KURONEKO_MYPAGE_OPEN As String = "KURONEKO_MYPAGE_OPEN"

        ''' <summary>クロネコ出荷指示書指定もクロネコ出荷表として出力する</summary>
        Public Const NOT_SYUKKASHIJIM_READ As String = "NOT_SYUKKASHIJIM_READ"

        ''' <summary>採番単位区分</summary>
        Public Const SAIBAN_UNIT As String = "SAIBAN_UNIT"

        ''' <summary>個口票印字区分</summary>
        Public Const KOGUCHI_PRINT_SET As String = "KOGUCHI_PRINT_SET"

        ''' <summary>連続印字</summary>
        Public Const PRINT_PARALLEL As String = "PRINT_PARALLEL"

        ''' <summary>取込処理の印字と登録（同時実行）」</summary>
        Public Const DIVIDE_PRINT As String = "DIVIDE_PRINT"

        ''' <summary>バージョンアップ処理の実施</summary>
        Public Const UPGRADER_ENABLE As String = "UPGRADER_ENABLE"

        ''' <summary>待機処理の実施</summary>
        Public Const SYSTEM_SLEEP As String = "SYSTEM_SLEEP"

        ''' <summary>郵便番号DB、取込データの状態</summary>
        Public Const TDK_ZIPADDR_EDIT_KBN As String = "TDK_ZIPADDR_EDIT_KBN"

        ''' <summary>galdenexB2 web契約の基本IDのアカウントID</summary>
        Public Const BUSINESS_ACCOUNT As String = "BUSINESS_ACCOUNT"

        ''' <summary>galdenexB2 web契約の基本IDのパスワード</summary>
        Public Const BUSINESS_PASSWORD As String = "BUSINESS_PASSWORD"

        ''' <summary>個別マスタ管理</summary>
        Public Const KOBETSU_MASTER_KANRI_TYPE As String = "KOBETSU_MASTER_KANRI_TYPE"

        ''' <summary>数量単位</summary>
        Public Const UNIT_SURYO_MODE As String = "UNIT_SURYO_MODE"

        ''' <summary>
        ''' OKURIJO_WAKU_KANRI_TYPE and KOBETSU_MASTER_KANRI_TYPE both end in _KANRI_TYPE but are
        ''' unrelated keys.
        ''' </summary>
        Public Const OKURIJO_WAKU_KANRI_TYPE As String = "OKURIJO_WAKU_KANRI_TYPE"

        ''' <summary>クロネコ送り状リスト 電話1,2を表示する</summary>
        Public Const MAIL_NHS_TEL_VISIBLE As String = "MAIL_NHS_TEL_VISIBLE"

        Public Const CONFIRM_EXIT_SYSTEM As String = "CONFIRM_EXIT_SYSTEM"

        ''' <summary>
        ''' HIMODUKE_DATA_SET_TIMESTAMP and HIMODUKE_DIVIDE_MAIL below share a prefix but name
        ''' different entries.
        ''' </summary>
        Public Const HIMODUKE_DATA_SET_TIMESTAMP As String = "HIMODUKE_DATA_SET_TIMESTAMP"

        ''' <summary>終了時間はシステム日時当日のみ</summary>
        Public Const RIREKI_TODAY_ONLY As String = "RIREKI_TODAY_ONLY"

        ''' <summary>ヤマトB2API連携時、1保留送り状を新規追加する際、前送り状枠から表示するパターンを多くする制御</summary>
        Public Const OKURIJO_USE_DEFAULT As String = "OKURIJO_USE_DEFAULT"

        ''' <summary>NHS更新区分</summary>
        Public Const NHS_UPDATE_KBN As String = "NHS_UPDATE_KBN"

        ''' <summary>出荷指示システムキーをチェック（0:荷主コード＋依頼コード・管理コード　1:依頼コード・管理コード）</summary>
        Public Const CHK_SYUKASIJI_KEY As String = "CHK_SYUKASIJI_KEY"

        ''' <summary>クロネコ用　引き渡しメール</summary>
        Public Const HIMODUKE_DIVIDE_MAIL As String = "HIMODUKE_DIVIDE_MAIL"

        ''' <summary>サポート契約</summary>
        Public Const SUPPORT_KANRI_BANGO As String = "SUPPORT_KANRI_BANGO"

        Public Const USE_TAKYOTEN As String = "USE_TAKYOTEN"


        Public Const USERMODE_KYOTEN_MST As String = "USERMODE_KYOTEN_MST"

        ''' <summary>
        ''' This is the single-value counterpart of MST_HAKO_OTODOKE_YOTEI_DATE_LIST declared higher
        ''' up, and the two key texts differ only in the _LIST suffix.
        ''' </summary>
        Public Const MST_HAKO_OTODOKE_YOTEI_DATE As String = "MST_HAKO_OTODOKE_YOTEI_DATE"

        Public Const EXIT_BACKUP As String = "EXIT_BACKUP"


        ''' <summary>
        ''' UNCHIN_SKS_CODE has no prefix and is distinct from DUMMY_UNCHIN_SKS_CODE and
        ''' AT_UNCHIN_SKS_CODE.
        ''' </summary>
        Public Const UNCHIN_SKS_CODE As String = "UNCHIN_SKS_CODE"

        ''' <summary>B2API URL（0:本番環境、1:テスト環境）</summary>
        Public Const B2_URL As String = "B2_URL"

        ''' <summary>
        ''' B2_SIN_NINUSI_CODE, SIN_NINUSI_CODE and SIN_NINUSI_CODE_NEKOPOSU are three separate
        ''' keys, so a lookup under one never returns another's row.
        ''' </summary>
        Public Const B2_SIN_NINUSI_CODE As String = "B2_SIN_NINUSI_CODE"

        Public Const B2_SYUKA_DIVIDE_COUNT As String = "B2_SYUKA_DIVIDE_COUNT"


        Public Const B2_MASTERPACK_LASTUPDATE As String = "B2_MASTERPACK_LASTUPDATE"

        ''' <summary>
        ''' B2_REQ_OKURIJOWAKU_NUM and B2_REQ_OKURIJOWAKU_PER form a pair that differs only in the
        ''' last segment of the key text.
        ''' </summary>
        Public Const B2_REQ_OKURIJOWAKU_NUM As String = "B2_REQ_OKURIJOWAKU_NUM"

        Public Const B2_REQ_OKURIJOWAKU_PER As String = "B2_REQ_OKURIJOWAKU_PER"


        Public Const B2_SHIPPING_INFO2_REQUEST As String = "B2_SHIPPING_INFO2_REQUEST"

        ''' <summary>
        ''' B2_PROXY_AUTH has no _LIST companion, unlike ASP_PROXY_AUTH further down.
        ''' </summary>
        Public Const B2_PROXY_AUTH As String = "B2_PROXY_AUTH"

        ''' <summary>HttpWebRequest　Expect100Continue　（0:自動[規定値]、1:実施する、2:実施しない）</summary>
        Public Const USE_EXPECT_100CONTINUE As String = "USE_EXPECT_100CONTINUE"

        Public Const SEQ_CACHE_SYSDATE As String = "SEQ_CACHE_SYSDATE"

        ''' <summary>
        ''' MENU_DISPLAY_BACKUP opens the MENU_DISPLAY_ keys, with one key per menu entry, so
        ''' showing another menu needs a new key here.
        ''' </summary>
        Public Const MENU_DISPLAY_BACKUP As String = "MENU_DISPLAY_BACKUP"

        ''' <summary>メニュー_マスター　表示</summary>
        Public Const MENU_DISPLAY_MASTER As String = "MENU_DISPLAY_MASTER"

        ''' <summary>メニュー_ゆうパック送り状　表示</summary>
        Public Const MENU_DISPLAY_YUBIN7 As String = "MENU_DISPLAY_YUBIN7"

        ''' <summary>メニュー_西濃運輸送り状　表示</summary>
        Public Const MENU_DISPLAY_SEINO As String = "MENU_DISPLAY_SEINO"

        ''' <summary>メニュー_さがわ急便送り状　表示</summary>
        Public Const MENU_DISPLAY_SAGAWA As String = "MENU_DISPLAY_SAGAWA"

        ''' <summary>初期荷主コード( GetBddfPakage 用 )</summary>
        Public Const SIN_NINUSI_CODE As String = "SIN_NINUSI_CODE"

        Public Const USE_MAX_LAYOUT As String = "USE_MAX_LAYOUT"

        ''' <summary>
        ''' SYUKA_YOTEI_TYPE, SYUKA_YOTEI_OUTPUT_TYPE and the earlier SYUKA_YOTEI_OUTPUT_TYPE_LIST
        ''' are three distinct keys.
        ''' </summary>
        Public Const SYUKA_YOTEI_TYPE As String = "SYUKA_YOTEI_TYPE"

        Public Const SYUKA_YOTEI_OUTPUT_TYPE As String = "SYUKA_YOTEI_OUTPUT_TYPE"

        ''' <summary>
        ''' The ASP_ keys run from here to ASP_USER_ID, while DMY_YUBIN sits among them without the
        ''' prefix and is looked up under its own text.
        ''' </summary>
        Public Const ASP_CERT_CHECK As String = "ASP_CERT_CHECK"

        Public Const ASP_HTTPS_SEND As String = "ASP_HTTPS_SEND"

        Public Const ASP_PASSWORD As String = "ASP_PASSWORD"

        Public Const DMY_YUBIN As String = "DMY_YUBIN"

        Public Const ASP_PROXY_AUTH As String = "ASP_PROXY_AUTH"

        ''' <summary>
        ''' ASP_PROXY_AUTH_LIST is the list counterpart of ASP_PROXY_AUTH, and the _LIST suffix is
        ''' part of the key.
        ''' </summary>
        Public Const ASP_PROXY_AUTH_LIST As String = "ASP_PROXY_AUTH_LIST"

        Public Const ASP_SYUKA_YOTEI_FILENAME As String = "ASP_SYUKA_YOTEI_FILENAME"

        Public Const ASP_URL As String = "ASP_URL"

        Public Const ASP_USER_ID As String = "ASP_USER_ID"

        ''' <summary>発注荷主コード</summary>
        Public Const HATU_NINUSI_CODE As String = "HATU_NINUSI_CODE"

        ''' <summary>
        ''' The AT_ keys continue to AT_IMPORT_UNIT_LIST. More AT_ keys appear after
        ''' IMPORT_HISTORY_DATE (AT_WRITELOG_FLG, AT_TORIKOMI_FILE_LIMIT, AT_EXPORT_FOLDER), so a
        ''' search by prefix must not stop at the first gap.
        ''' </summary>
        Public Const AT_IMPORT As String = "AT_IMPORT"

        Public Const AT_PRINT As String = "AT_PRINT"

        Public Const AT_TIMER_INTERVAL As String = "AT_TIMER_INTERVAL"

        Public Const AT_IMPORT_FOLDER As String = "AT_IMPORT_FOLDER"

        Public Const AT_BK_FOLDER As String = "AT_BK_FOLDER"

        Public Const AT_ERR_FOLDER As String = "AT_ERR_FOLDER"

        ''' <summary>
        ''' AT_IMPORT_PATTERN is separate from IMPORT_PATTERN, and the prefix keeps the two entries
        ''' apart.
        ''' </summary>
        Public Const AT_IMPORT_PATTERN As String = "AT_IMPORT_PATTERN"

        Public Const AT_FILE_FORM As String = "AT_FILE_FORM"

        Public Const AT_TRIGGER_INFO As String = "AT_TRIGGER_INFO"

        Public Const AT_UNCHIN_SKS_CODE As String = "AT_UNCHIN_SKS_CODE"

        Public Const AT_FILE_CHECK As String = "AT_FILE_CHECK"

        Public Const AT_ERR_OUTPUT As String = "AT_ERR_OUTPUT"

        Public Const AT_DELETE_DATE As String = "AT_DELETE_DATE"

        Public Const AT_WARNING_IMPORT As String = "AT_WARNING_IMPORT"

        Public Const AT_IMPORT_UNIT As String = "AT_IMPORT_UNIT"

        ''' <summary>
        ''' AT_FILE_CHECK_LIST pairs with AT_FILE_CHECK above, the same way AT_IMPORT_UNIT_LIST
        ''' pairs with AT_IMPORT_UNIT.
        ''' </summary>
        Public Const AT_FILE_CHECK_LIST As String = "AT_FILE_CHECK_LIST"

        Public Const AT_IMPORT_UNIT_LIST As String = "AT_IMPORT_UNIT_LIST"

        ''' <summary>
        ''' IMPORT_HISTORY_DATE has no AT_ prefix even though it sits inside the AT_ group.
        ''' </summary>
        Public Const IMPORT_HISTORY_DATE As String = "IMPORT_HISTORY_DATE"

        ''' <summary>自動取込履歴表の表示形式</summary>
        Public Const AT_WRITELOG_FLG As String = "AT_WRITELOG_FLG"

        ''' <summary>自動取込でのファイル同一時間での取込許可数 </summary>
        Public Const AT_TORIKOMI_FILE_LIMIT As String = "AT_TORIKOMI_FILE_LIMIT"


        ''' <summary>
        ''' The TPL_ keys run through TPL_PAGEORDER_KBN. TPL_COOL_KBN and TPL_OKURIJO_SYUBETSU are
        ''' distinct from the unprefixed COOL_KBN and OKURIJO_SYUBETU.
        ''' </summary>
        Public Const TPL_TORIKOMI_DATE As String = "TPL_TORIKOMI_DATE"

        Public Const TPL_TORIKOMI_CNT As String = "TPL_TORIKOMI_CNT"

        Public Const TPL_SYUKKA_DATE As String = "TPL_SYUKKA_DATE"

        Public Const TPL_OKURIJO_SYUBETSU As String = "TPL_OKURIJO_SYUBETSU"

        Public Const TPL_COOL_KBN As String = "TPL_COOL_KBN"

        ''' <summary>
        ''' PRINTTYPE, PAGEBREAK and PAGEORDER each have a _KEY key and a _KBN key, giving six
        ''' separate entries.
        ''' </summary>
        Public Const TPL_PRINTTYPE_KEY As String = "TPL_PRINTTYPE_KEY"

        Public Const TPL_PRINTTYPE_KBN As String = "TPL_PRINTTYPE_KBN"

        Public Const TPL_HINMST_USEFLG As String = "TPL_HINMST_USEFLG"

        Public Const TPL_PAGEBREAK_KEY As String = "TPL_PAGEBREAK_KEY"

        Public Const TPL_PAGEORDER_KEY As String = "TPL_PAGEORDER_KEY"

        Public Const TPL_PAGEBREAK_KBN As String = "TPL_PAGEBREAK_KBN"

        Public Const TPL_PAGEORDER_KBN As String = "TPL_PAGEORDER_KBN"

        ''' <summary>
        ''' INV_EXTR_CONDI, INV_EXTR_CHK and INV_SEARCH_CONDI share the INV_ prefix and differ only
        ''' in the rest of the text.
        ''' </summary>
        Public Const INV_EXTR_CONDI As String = "INV_EXTR_CONDI"

        Public Const INV_EXTR_CHK As String = "INV_EXTR_CHK"

        Public Const INV_SEARCH_CONDI As String = "INV_SEARCH_CONDI"

        ''' <summary>
        ''' KNP_KENPINKINOU_KBN and KNP_HIMODATA_KBN form the KNP_ pair.
        ''' </summary>
        Public Const KNP_KENPINKINOU_KBN As String = "KNP_KENPINKINOU_KBN"

        Public Const KNP_HIMODATA_KBN As String = "KNP_HIMODATA_KBN"

        ''' <summary>
        ''' USE_CODE128_SYUKASIJI, USE_CODE39_SYUKASIJI and USE_QR_SYUKASIJI are three independent
        ''' keys, and USE_CODE128_SIWAKE higher up is a fourth, unrelated one.
        ''' </summary>
        Public Const USE_CODE128_SYUKASIJI As String = "USE_CODE128_SYUKASIJI"

        Public Const USE_CODE39_SYUKASIJI As String = "USE_CODE39_SYUKASIJI"

        Public Const USE_QR_SYUKASIJI As String = "USE_QR_SYUKASIJI"

        ' あとからメール：N:使用しない、Y:使用する
        Public Const ASK_USE_KBN As String = "ASK_USE_KBN"

        ' あとからメール：キャンセルエラーコード
        Public Const ASK_ERROR_CD As String = "ASK_ERROR_CD"

        ' あとからメール：伝票登録API,依頼区分
        Public Const ASK_API_YOSIN_TOROKU As String = "ASK_API_YOSIN_TOROKU"

        ' あとからメール：伝票取消API,依頼区分
        Public Const ASK_API_YOSIN_TORIKESI As String = "ASK_API_YOSIN_TORIKESI"

        ' あとからメール：出荷取消登録API,依頼区分
        Public Const ASK_API_SHUKA_TOROKU As String = "ASK_API_SHUKA_TOROKU"

        ''' <summary>
        ''' AT_EXPORT_FOLDER and SK_EXPORT_FOLDER differ only in their prefix.
        ''' </summary>
        Public Const AT_EXPORT_FOLDER As String = "AT_EXPORT_FOLDER"

        Public Const SK_EXPORT_FOLDER As String = "SK_EXPORT_FOLDER"

        Public Const ZERO_BYTE_FILE_PATH As String = "ZERO_BYTE_FILE_PATH"

        Public Const SUPPORT_MESSAGE As String = "SUPPORT_MESSAGE"

        ''' <summary>送り状発行時自動でデフォルトプリンタの切り替えを行う</summary>
        Public Const SWITCHING_DEFAULT_PRINTER As String = "SWITCHING_DEFAULT_PRINTER"

        ''' <summary>送り状プリンタでSC‐7を使用する</summary>
        Public Const USE_SC_7 As String = "USE_SC-7"

        ''' <summary>データベース処理のタイムアウト時間を変更できるようにする</summary>
        Public Const DATABASE_TIMEOUT As String = "DATABASE_TIMEOUT"

        Public Const RUN_VACUUM As String = "RUN_VACUUM"

        ''' <summary>印刷パーセントで印刷するかどうかを選択</summary>
        Public Const ALL_PRINT_KBN As String = "ALL_PRINT_KBN"

        ''' <summary>新規保留作成・削除時の問合せ登録件数</summary>
        Public Const CHK_TOIAWASE_CNT As String = "CHK_TOIAWASE_CNT"

        ''' <summary>
        ''' LASER_A4NOHINSYO_PRT_KBN and CMB_A4NOHINSYO_PRT_KBN are sibling keys that differ only in
        ''' their prefix.
        ''' </summary>
        Public Const LASER_A4NOHINSYO_PRT_KBN As String = "LASER_A4NOHINSYO_PRT_KBN"

        Public Const CMB_A4NOHINSYO_PRT_KBN As String = "CMB_A4NOHINSYO_PRT_KBN"

        ''' <summary>郵便番号チェックデータによる住所の編集</summary>
        Public Const TDK_ZIPADDR_CHK_KBN As String = "TDK_ZIPADDR_CHK_KBN"

        ''' <summary>
        ''' The text here is spelled OKURIJO_SYUBETU, while the TPL_ key uses SYUBETSU, so a lookup
        ''' with the other spelling does not find this entry.
        ''' </summary>
        Public Const OKURIJO_SYUBETU As String = "OKURIJO_SYUBETU"

        ''' <summary>送り状レポートクラス名リスト</summary>
        Public Const REPORT_CLASS_NAME_LIST As String = "REPORT_CLASS_NAME_LIST"

        ''' <summary>
        ''' These keys hold the text "OKURIJO_TYPE_LASER" and "OKURIJO_TYPE_THERMAL". They differ
        ''' from MKanriEntityItem.USE_PRINTER_TYPE_LASER and USE_PRINTER_TYPE_THERMAL, which are the
        ''' values "0" and "1".
        ''' </summary>
        Public Const OKURIJO_TYPE_LASER As String = "OKURIJO_TYPE_LASER"

        Public Const OKURIJO_TYPE_THERMAL As String = "OKURIJO_TYPE_THERMAL"

        ''' <summary>荷扱い</summary>
        Public Const NIATUKAI As String = "HENKAN_TBL_NIATSUKAI"

        ''' <summary>
        ''' USE_FUKUSU_UNSO_KAISHA and UNSO_KAISHA are two separate keys.
        ''' </summary>
        Public Const USE_FUKUSU_UNSO_KAISHA As String = "USE_FUKUSU_UNSO_KAISHA"

        Public Const UNSO_KAISHA As String = "UNSO_KAISHA"

        ''' <summary>
        ''' The SAGAWA group has two numbered HATSUTEN keys, where the SEINO group below has a
        ''' single unnumbered one.
        ''' </summary>
        Public Const SAGAWA_OKURIJOWAKU_SETTING As String = "SAGAWA_OKURIJOWAKU_SETTING"
        Public Const SAGAWA_HATSUTEN_SETTING1 As String = "SAGAWA_HATSUTEN_SETTING1"
        Public Const SAGAWA_HATSUTEN_SETTING2 As String = "SAGAWA_HATSUTEN_SETTING2"
        ''' <summary>
        ''' The value repeats the name's CUSTMOER spelling character for character, so stored rows
        ''' must use the same text. SEINO_CUSTMOER_CODE does the same.
        ''' </summary>
        Public Const SAGAWA_CUSTMOER_CODE As String = "SAGAWA_CUSTMOER_CODE"
        ''' <summary>
        ''' NOHIN_SITEI_TIME_KBN_SAGAWA, like NOHIN_SITEI_TIME_KBN_SEINO below, is a
        ''' carrier-suffixed key separate from the plain NOHIN_SITEI_TIME_KBN.
        ''' </summary>
        Public Const NOHIN_SITEI_TIME_KBN_SAGAWA As String = "NOHIN_SITEI_TIME_KBN_SAGAWA"
        Public Const SAGAWA_NIOKURININ_DATA As String = "SAGAWA_NIOKURININ_DATA"
        Public Const SAGAWA_WEIGHT_CODE As String = "SAGAWA_WEIGHT_CODE"
        Public Const SAGAWA_USE_HOKEN As String = "SAGAWA_USE_HOKEN"
        Public Const SAGAWA_DAIKO_NINUSHI_KBN As String = "SAGAWA_DAIKO_NINUSHI_KBN"
        Public Const SAGAWA_SYUKA_IRAI_DATA As String = "SAGAWA_SYUKA_IRAI_DATA"


        ''' <summary>
        ''' The SEINO group mirrors several SAGAWA keys (OKURIJOWAKU_SETTING, CUSTMOER_CODE,
        ''' WEIGHT_CODE, SYUKA_IRAI_DATA) and adds SEINO_UNSOKAISHA_SETTING,
        ''' SEINO_USE_SHOHIN_UKETORI_SHO and SEINO_USE_KOJIN.
        ''' </summary>
        Public Const SEINO_OKURIJOWAKU_SETTING As String = "SEINO_OKURIJOWAKU_SETTING"
        Public Const SEINO_HATSUTEN_SETTING As String = "SEINO_HATSUTEN_SETTING"
        Public Const SEINO_UNSOKAISHA_SETTING As String = "SEINO_UNSOKAISHA_SETTING"
        Public Const SEINO_CUSTMOER_CODE As String = "SEINO_CUSTMOER_CODE"
        Public Const NOHIN_SITEI_TIME_KBN_SEINO As String = "NOHIN_SITEI_TIME_KBN_SEINO"


        Public Const SEINO_USE_SHOHIN_UKETORI_SHO As String = "SEINO_USE_SHOHIN_UKETORI_SHO"
        Public Const SEINO_SYUKA_IRAI_DATA As String = "SEINO_SYUKA_IRAI_DATA"
        Public Const SEINO_WEIGHT_CODE As String = "SEINO_WEIGHT_CODE"
        Public Const SEINO_USE_KOJIN As String = "SEINO_USE_KOJIN"

        ''' <summary>
        ''' TORIKOMI_FILE_RENAME and REPRINT_FROM_FIRST are standalone keys with no prefix group.
        ''' </summary>
        Public Const TORIKOMI_FILE_RENAME As String = "TORIKOMI_FILE_RENAME"
        Public Const REPRINT_FROM_FIRST As String = "REPRINT_FROM_FIRST"

        ''' <summary>
        ''' GETINFO_AUTO_FILE_LIST is the list companion of GETINFO_AUTO below, and the two differ
        ''' only in the _FILE_LIST suffix.
        ''' </summary>
        Public Const GETINFO_AUTO_FILE_LIST As String = "GETINFO_AUTO_FILE_LIST"
        Public Const GETINFO_AUTO As String = "GETINFO_AUTO"

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
        End Sub

    End Class

    ''' <summary>
    ''' 回収・支払区分の定数クラス
    ''' </summary>
    Public Class CollectSiharaiMethod

        ''' <summary>
        ''' 現金
        ''' </summary>
        Public Const GENKIN As String = "1"

        ''' <summary>
        ''' 現金・ｸﾚｼﾞｯﾄ・ﾃﾞﾋﾞｯﾄ
        ''' </summary>
        Public Const GENKIN_CLEDIT_DEBIT As String = "2"

        ''' <summary>
        ''' 現金・電子ﾏﾈｰ
        ''' </summary>
        Public Const GENKIN_DENSIMONEY As String = "3"

        ''' <summary>
        ''' 現金・ｸﾚｼﾞｯﾄ・ﾃﾞﾋﾞｯﾄ・電子ﾏﾈｰ
        ''' </summary>
        Public Const GENKIN_CLEDIT_DEBIT_DENSIMONEY As String = "4"


        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' 回収・支払区分から名称を取得する
        ''' </summary>
        ''' <param name="collectSiharaiMethod">回収・支払区分</param>
        ''' <returns>名称</returns>
        Public Shared Function GetName(ByVal collectSiharaiMethod As String) As String
            ' Nothing is handled first and gets "", the same result as an unknown code in Case
            ' Else, so this method never returns Nothing.
            If collectSiharaiMethod Is Nothing Then
                Return ""
            End If
            ' The four cases are the constants above, matched by text comparison. Example:
            ' GetName("3") returns "現金・電子ﾏﾈｰ", GetName("4") returns the longest label, and
            ' GetName("5") or GetName("") returns "".
            Select Case collectSiharaiMethod
                Case GENKIN
                    Return "現金"
                Case GENKIN_CLEDIT_DEBIT
                    Return "現金・ｸﾚｼﾞｯﾄ・ﾃﾞﾋﾞｯﾄ"
                Case GENKIN_DENSIMONEY
                    Return "現金・電子ﾏﾈｰ"
                Case GENKIN_CLEDIT_DEBIT_DENSIMONEY
                    Return "現金・ｸﾚｼﾞｯﾄ・ﾃﾞﾋﾞｯﾄ・電子ﾏﾈｰ"
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>
        ''' KokyakuInfoから回収・支払区分を取得する
        ''' </summary>
        ''' <returns>回収・支払区分</returns>
        Public Shared Function GetMethod(ByVal info As GetScInfoForAWS.Consts.Status.B2Info.KOKYAKU_INFO) As String
            ' The & operator turns each flag into text and concatenates them in the order collect,
            ' electronic money, card. The key has three characters only when each flag is one
            ' character, and a flag that is Nothing adds nothing, giving a shorter key that
            ' matches no case. Example: COLLECT_FLG "1", EM_FLG "1", CARD_PAYMENT_FLG "2" give
            ' "112".
            Dim key As String = info.COLLECT_FLG & info.EM_FLG & info.CARD_PAYMENT_FLG
            Dim result As String

            ' Only four keys are recognized, and each starts with "1". A middle "1" adds
            ' electronic money and a final "2" adds credit/debit, so "100" gives "1", "102" gives
            ' "2", "110" gives "3" and "112" gives "4". Keys such as "101", "111" or "000" fall to
            ' Case Else.
            Select Case key
                Case "100"
                    result = CollectSiharaiMethod.GENKIN
                Case "110"
                    result = CollectSiharaiMethod.GENKIN_DENSIMONEY
                Case "102"
                    result = CollectSiharaiMethod.GENKIN_CLEDIT_DEBIT
                Case "112"
                    result = CollectSiharaiMethod.GENKIN_CLEDIT_DEBIT_DENSIMONEY
                Case Else
                    ' Unlike the GetName helpers, an unmatched key gives Nothing here rather than
                    ' "". Passing that result to CollectSiharaiMethod.GetName turns it into "".
                    result = Nothing
            End Select

            Return result
        End Function

    End Class

    ''' <summary>
    ''' 品コードの定数クラス
    ''' </summary>
    ''' <remarks>Hinmst</remarks>
    Public Class HinCode

        ''' <summary>
        ''' 指定無し
        ''' </summary>
        Public Const SITEI_NASI As String = "0"

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
        End Sub

    End Class

    ''' <summary>
    ''' 入力方法区分
    ''' </summary>
    Public Class InputType

        ''' <summary>
        ''' ＰＣ
        ''' </summary>
        Public Const PC As String = "1"

        ''' <summary>
        ''' 携帯電話（フィーチャーフォン・スマートフォン等）
        ''' </summary>
        Public Const CELLPHONE As String = "2"

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' 入力方法区分から名称を取得する
        ''' </summary>
        ''' <param name="inputType">入力方法区分</param>
        ''' <returns>名称</returns>
        Public Shared Function GetName(ByVal inputType As String) As String
            ' Nothing gets "" directly, the same as any unrecognized code.
            If inputType Is Nothing Then
                Return ""
            End If
            ' PC "1" maps to "ＰＣ" and CELLPHONE "2" maps to "携帯電話". Any other value, including "",
            ' gives "".
            Select Case inputType
                Case PC
                    Return "ＰＣ"
                Case CELLPHONE
                    Return "携帯電話"
                Case Else
                    Return ""
            End Select
        End Function


        ''' <summary>
        ''' 機種区分
        ''' </summary>
        ''' <param name="value">機種区分</param>
        ''' <returns>機種区分</returns>
        Public Shared Function GetYoteiInputType(ByVal value As String) As String
            ' Nothing or "" defaults to PC instead of being rejected.
            If String.IsNullOrEmpty(value) Then
                Return InputType.PC
            End If
            ' Every value other than CELLPHONE collapses to PC, so the result is always "1" or
            ' "2". Example: "3" gives "1", "2" gives "2", and under text comparison a full-width
            ' "２" also gives "2".
            If value <> CELLPHONE Then
                Return InputType.PC
            End If
            Return InputType.CELLPHONE
        End Function

        ''' <summary>
        ''' 入力方法区分 
        ''' </summary>
        ''' <param name="value">入力方法区分</param>
        ''' <returns>使用可否フラグ</returns>
        Public Shared Function GetYoteiUseFlg(ByVal value As String) As String
            ' Nothing or "" gives "0", so missing input counts as not usable.
            If String.IsNullOrEmpty(value) Then
                Return "0"
            End If
            ' Only the two known codes give "1". An unknown value such as "3" is normalized to PC
            ' "1" by GetYoteiInputType but gets "0" here, so a caller can tell a real PC entry
            ' from a defaulted one.
            Select Case value
                Case InputType.PC
                    Return "1"
                Case InputType.CELLPHONE
                    Return "1"
            End Select
            ' Reached for any non-empty value matching neither case, such as "0" or "3".
            Return "0"
        End Function

    End Class

    ''' <summary>
    ''' 個口印字対象区分
    ''' </summary>
    Public Class KoguchiPrint

        ''' <summary>
        ''' 枠個口票出力
        ''' </summary>
        Public Const WakuKoguchi As String = "0"

        ''' <summary>
        ''' 枠のみ票出力
        ''' </summary>
        Public Const WakuOnly As String = "1"

        ''' <summary>
        ''' 空白票出力
        ''' </summary>
        Public Const Blank As String = "2"

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' 個口印字対象区分から名称を取得する
        ''' </summary>
        ''' <param name="koguchiPrint">個口印字区分</param>
        ''' <returns>名称</returns>
        Public Shared Function GetName(ByVal koguchiPrint As String) As String
            ' Nothing gets "" up front, the same result as an unknown code.
            If koguchiPrint Is Nothing Then
                Return ""
            End If
            ' The cases are listed in reverse of the constant order, which does not change the
            ' result because each code appears once. Example: "0" gives "枠個口", "1" gives "枠のみ",
            ' "2" gives "空白", and "3" gives "".
            Select Case koguchiPrint
                Case Blank
                    Return "空白"
                Case WakuOnly
                    Return "枠のみ"
                Case WakuKoguchi
                    Return "枠個口"
                Case Else
                    Return ""
            End Select
        End Function

    End Class

    ''' <summary>
    ''' 汎用コード定数
    ''' </summary>
    Public Class MKanriEntityItem

        ''' <summary>送り状採番[荷主]</summary>
        Public Const OKURIJO_SAIBAN_NINUSI As String = "0"

        ''' <summary>送り状採番[システム]</summary>
        Public Const OKURIJO_SAIBAN_SYSTEM As String = "1"

        ''' <summary>送り状採番[B2]</summary>
        Public Const OKURIJO_SAIBAN_B2 As String = "2"

        ''' <summary>出荷予定ファイル自動取込[１（全ての予定ファイルを対象とする）]</summary>
        Public Const YOTEI_IS_ONE_FILE As String = "0"

        ''' <summary>出荷予定ファイル自動取込[２（ファイル一つを上限として対象とする）]</summary>
        Public Const YOTEI_IS_DIVIDE_FILE As String = "1"

        ''' <summary>出荷予定_出荷日[NULLでない]</summary>
        Public Const SYUKA_DATE_SET_NOTNULL As String = "0"

        ''' <summary>出荷予定_出荷日[取込データから]</summary>
        Public Const SYUKA_DATE_SET_TORIKOMI_DATE As String = "1"

        ''' <summary>使用するプリンタ種別[レーザー]</summary>
        Public Const USE_PRINTER_TYPE_LASER As String = "0"

        ''' <summary>使用するプリンタ種別[サーマル]</summary>
        Public Const USE_PRINTER_TYPE_THERMAL As String = "1"

        ''' <summary>出荷予定データ_お届け予定日[NULL]</summary>
        Public Const OTODOKE_YOTEI_DATE_SET_NULL As String = "0"

        ''' <summary>出荷予定データ_お届け予定日[システム日付＋1]</summary>
        Public Const OTODOKE_YOTEI_DATE_SET_SAITAN As String = "1"

        ''' <summary>受付日時印字区分[出荷日時による]</summary>
        Public Const UKETUKEBI_INJI_SYUKA_DATE As String = "0"

        ''' <summary>受付日時印字区分[印字日時による]</summary>
        Public Const UKETUKEBI_INJI_PRINT_DATE As String = "1"

        ''' <summary>お届け予定チェック[チェックしない]</summary>
        Public Const OTODOKE_YOTEI_DATE_CHK_NOCHK As String = "0"

        ''' <summary>お届け予定チェック[チェックする]</summary>
        Public Const OTODOKE_YOTEI_DATE_CHK_DOCHK As String = "1"

        ''' <summary>発行するゆうパックゆうパック送り状[発行しない]</summary>
        Public Const NOT_USE_YUBIN7 As String = "0"

        ''' <summary>発行するゆうパックゆうパック送り状[発行する]</summary>
        Public Const USE_YUBIN7 As String = "1"

        ''' <summary>送り状リスト並び順[昇順]</summary>
        Public Const OKURIJO_SORT_ITEM_ASC As String = "ASC"

        ''' <summary>送り状リスト並び順[降順]</summary>
        Public Const OKURIJO_SORT_ITEM_DESC As String = "DESC"

        ''' <summary>出荷指示キーチェック[番号キーのみ]</summary>
        Public Const CHK_SYUKASIJI_KEY_BANGODATE As String = "0"

        ''' <summary>出荷指示キーチェック[番号とキー]</summary>
        Public Const CHK_SYUKASIJI_KEY_BANGO As String = "1"

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
        End Sub
    End Class

    ''' <summary>
    ''' 汎用コード定数
    ''' </summary>
    Public Class MstDataStatKbn

        ''' <summary>更新前</summary>
        Public Const BEFORE_UPD As String = "0"

        ''' <summary>更新後</summary>
        Public Const AFTER_UPD As String = "1"

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
        End Sub
    End Class

    ''' <summary>
    ''' マスター更新処理の定数クラス
    ''' </summary>
    Public Class MstUpdKbn
        ''' <summary>
        ''' 追加
        ''' </summary>
        Public Const ADD As String = "0"

        ''' <summary>
        ''' 更新
        ''' </summary>
        Public Const UPD As String = "1"

        ''' <summary>
        ''' 削除
        ''' </summary>
        Public Const DEL As String = "2"

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
        End Sub
    End Class

End Namespace

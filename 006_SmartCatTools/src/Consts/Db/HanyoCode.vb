' Defines a flat set of string codes as Public Const members of the HanyoCode class. Other code
' uses them to name individual settings, such as version-up scheduling, proxy credentials, print
' and template options, automatic-run folders, and carrier-specific entries. There is no logic,
' order of calls or shared state: every member is a compile-time String constant, so the members
' can also serve as Select Case labels and in other places that require a constant. Most values
' repeat the identifier exactly, but a few do not, and any comparison against stored data sees the
' string value, not the member name. Visual Basic substitutes a Const value at each use when the
' using code is built, so a changed value reaches another assembly only after that assembly is
' rebuilt.
Namespace Consts.Db
''' <summary>
''' The class declares only Public Const fields and no constructor, methods or instance fields. Each
''' member is therefore read as HanyoCode.NAME, and creating an instance gives access to nothing
''' more.
''' </summary>
Public Class HanyoCode
    ''' <summary>
    ''' This key for a proxy authentication list has no summary. Its string differs from
    ''' B2_PROXY_AUTH and ASP_PROXY_AUTH_LIST further down, so the three are distinct codes and
    ''' changing one value leaves the other two untouched.
    ''' </summary>
    Public Const PROXY_AUTH_LIST As String = "PROXY_AUTH_LIST"
    ''' <summary>61b 自動更新時バージョンアップを行う間隔日数</summary>
    Public Const VERUP_NEXT_DAYS As String = "VERUP_NEXT_DAYS"
    ''' <summary>61b 次回バージョンチェック予定日</summary>
    Public Const VERUP_NEXT_CONF_DATE As String = "VERUP_NEXT_CONF_DATE"
    ''' <summary>
    ''' This code sits among the VERUP_ members: VERUP_NEXT_DAYS, VERUP_NEXT_CONF_DATE,
    ''' VERUP_LOCK_REC and VERUP_USE_CUSTOMIEZE. UPGRADER_ENABLE, declared much later, does not
    ''' share the prefix, so searching by VERUP_ alone will not find every code tied to updating.
    ''' </summary>
    Public Const VERUP_SYS_VERSION As String = "VERUP_SYS_VERSION"
    ''' <summary>58j.移動 排他的レコードカラム</summary>
    Public Const VERUP_LOCK_REC As String = "VERUP_LOCK_REC"
    ''' <summary>33b アップデートサーバー使用区分</summary>
    Public Const VERUP_USE_CUSTOMIEZE As String = "VERUP_USE_CUSTOMIEZE"
    ''' <summary>15g 出荷指示を取込む（前日登録）か</summary>
    Public Const USE_TOMEOKI_SP As String = "USE_TOMEOKI_SP"
    ''' <summary>10c アクティベーション採用の有無(0=指定クライアントのみ,1=採用する)</summary>
    Public Const ACTIVATION_MODE As String = "ACTIVATION_MODE"
    ''' <summary>19g 代引払いをコレクトとする場合の支払方法</summary>
    Public Const DIK_HARAIHYO_TYPE As String = "DIK_HARAIHYO_TYPE"
    ''' <summary>19g 代引払いをコレクトとする場合の預り区分</summary>
    Public Const DIK_HARAIHYO_CLASS As String = "DIK_HARAIHYO_CLASS"
    ''' <summary>
    ''' This code belongs to the DIK_ group with DIK_HARAIHYO_TYPE, DIK_HARAIHYO_CLASS,
    ''' DIK_KOZA_BANGO, DIK_MONEY_QR_URL and DIK_INSI_CHK_KINGAKU, but unlike its neighbours it has
    ''' no summary. The class holds only the code string, so the unit, range and meaning of a
    ''' missing or empty stored value are decided wherever the value is read.
    ''' </summary>
    Public Const DIK_KIGEN_DAYS As String = "DIK_KIGEN_DAYS"
    ''' <summary>19g コレクト時の現場振込口座番号</summary>
    Public Const DIK_KOZA_BANGO As String = "DIK_KOZA_BANGO"
    ''' <summary>19g 現場振込QRコード情報</summary>
    Public Const DIK_MONEY_QR_URL As String = "DIK_MONEY_QR_URL"
    ''' <summary>19g 集品時の料金枠から超過した場合のみチェック</summary>
    Public Const DIK_INSI_CHK_KINGAKU As String = "DIK_INSI_CHK_KINGAKU"
    ''' <summary>19g 集品単位「当日の指示別」</summary>
    Public Const UNIT_MODE As String = "UNIT_MODE"
    ''' <summary>ダミー出荷可能拠点</summary>
    Public Const DUMMY_SYUKA_KYOTEN As String = "DUMMY_SYUKA_KYOTEN"
    ''' <summary>ダミー出荷可能拠点 運賃計算区分</summary>
    Public Const DUMMY_UNCHIN_SKS_CODE As String = "DUMMY_UNCHIN_SKS_CODE"
    ''' <summary>認証住所コード(ネコポス専用)</summary>
    Public Const SIN_NINUSI_CODE_NEKOPOSU As String = "SIN_NINUSI_CODE_NEKOPOSU"
    ''' <summary>13a Kクロネコマイページを開くよう設定する</summary>
    Public Const KURONEKO_MYPAGE_URL As String = "KURONEKO_MYPAGE_URL"
    ''' <summary>13a クロネコ配達予定日時配達店舗検索を自動で実行するか</summary>
    Public Const KURONEKO_EIGYOSHO_SEARCH As String = "KURONEKO_EIGYOSHO_SEARCH"
    ''' <summary>13a 送状枠サマリファイル作成対象日</summary>
    Public Const OKURIJOWAKU_CHK_DAY As String = "OKURIJOWAKU_CHK_DAY"
    ''' <summary>13a 送状枠サマリ成否判定しきい値</summary>
    Public Const OKURIJOWAKU_CHK_PERCENT As String = "OKURIJOWAKU_CHK_PERCENT"
    ''' <summary>13a マスターパックファイル成否判定しきい値</summary>
    Public Const MASTERPACK_CHK_DAY As String = "MASTERPACK_CHK_DAY"
    ''' <summary>18a VBバーコードコントロール使用フラグ</summary>
    Public Const USE_VB_BARCODE As String = "USE_VB_BARCODE"
    ''' <summary>
    ''' This member has no summary. Like the rest of the class, its value is the identifier spelled
    ''' exactly, in upper case with underscores. A stored code that differs in case, spacing or
    ''' spelling will not equal it under an ordinal or binary string comparison.
    ''' </summary>
    Public Const COLLECT_DELETE_KBN As String = "COLLECT_DELETE_KBN"
    ''' <summary>18a 集品不可メッセージ表示法則</summary>
    Public Const NOT_COLLECT_KINGAKU_CHK As String = "NOT_COLLECT_KINGAKU_CHK"
    ''' <summary>10g 出荷予定ファイルの出力先設定</summary>
    Public Const SYUKAYOTEI_OUTPUT_DEST As String = "SYUKAYOTEI_OUTPUT_DEST"
    ''' <summary>10g 出荷∈のCODE-128を仕分けコードへ印字するか否か</summary>
    Public Const USE_CODE128_SIWAKE As String = "USE_CODE128_SIWAKE"
    ''' <summary>10g 仕分け支援ラベル枚数上限</summary>
    Public Const KOBETSU_HAKO_MAISU_LIMIT As String = "KOBETSU_HAKO_MAISU_LIMIT"
    ''' <summary>58 常温・冷蔵で設定される値</summary>
    Public Const COOL_KBN As String = "COOL_KBN"
    ''' <summary>58 標準商品サイズリスト</summary>
    Public Const SHOHIN_SIZE_LIST As String = "SHOHIN_SIZE_LIST"
    ''' <summary>58 納品書の出力指定によるフォームの組み合わせ</summary>
    Public Const NOHIN_SITEI_TIME_KBN As String = "NOHIN_SITEI_TIME_KBN"
    ''' <summary>61c 送り状一覧の並び</summary>
    Public Const OKURIJO_SORT_ITEM_LIST As String = "OKURIJO_SORT_ITEM_LIST"
    ''' <summary>61c メール配信リストの並び順</summary>
    Public Const MAIL_SORT_ITEM_LIST As String = "OKURIJO_SORT_ITEM_LIST"
    ''' <summary>61c 検索キー項目リスト</summary>
    Public Const SEARCH_KEY_LIST As String = "SEARCH_KEY_LIST"
    ''' <summary>62c 金額欄に設定するデータベース項目</summary>
    Public Const KINGAKU_DBITEM As String = "KINGAKU_DBITEM"
    ''' <summary>63d 出荷日適用パターン</summary>
    Public Const SYUKA_EXP_PATTERN_LIST As String = "SYUKA_EXP_PATTERN_LIST"
    ''' <summary>71f 表示するメニュー項目（手入力運賃）</summary>
    Public Const INPUT_TYPE As String = "INPUT_TYPE"
    ''' <summary>72a 納品書の小口伝票自動発行区分</summary>
    Public Const KOGUCHI_PRINT_KBN As String = "KOGUCHI_PRINT_KBN"
    ''' <summary>取込ファイルの形式</summary>
    Public Const FILE_TYPE As String = "FILE_TYPE"
    ''' <summary>取込ファイルのレイアウト</summary>
    Public Const IMPORT_LAYOUT As String = "IMPORT_LAYOUT"
    ''' <summary>商品コード不一致時の処理区分</summary>
    Public Const IMPORT_SYORI_KBN As String = "IMPORT_SYORI_KBN"
    ''' <summary>出荷予定ファイルの出力形式リスト</summary>
    Public Const SYUKA_YOTEI_OUTPUT_TYPE_LIST As String = "SYUKA_YOTEI_OUTPUT_TYPE_LIST"
    ''' <summary>マスターパック時のお届け予定日の設定パターンリスト</summary>
    Public Const MST_HAKO_OTODOKE_YOTEI_DATE_LIST As String = "MST_HAKO_OTODOKE_YOTEI_DATE_LIST"
    ''' <summary>変換データの入力待ち</summary>
    Public Const HENKAN_SITEI_TIME As String = "HENKAN_TBL_SITEI_TIME"
    ''' <summary>指定時間の複数ある運送業者の共通指定値</summary>
    Public Const SERVICE_LEVEL As String = "SERVICE_LEVEL"
    ''' <summary>
    ''' This value equals its name. The neighbouring members are where names and values part:
    ''' HENKAN_SITEI_TIME above holds "HENKAN_TBL_SITEI_TIME", and SIZE_CODE just below holds
    ''' "SIZE_CD_TABLE". Searching stored data for those member names will not find their entries;
    ''' search for the string values instead.
    ''' </summary>
    Public Const SMAIL_YOTEI_DATE_TABLE As String = "SMAIL_YOTEI_DATE_TABLE"
    ''' <summary>サイズコードテーブル</summary>
    Public Const SIZE_CODE As String = "SIZE_CD_TABLE"
    ''' <summary>お問い合わせ書に載る被減書名</summary>
    Public Const TOIAWASE_SHOHIN_TYPE As String = "TOIAWASE_SHOHIN_TYPE"
    ''' <summary>お問い合わせ書に載るエラーコード</summary>
    Public Const TOIAWASE_ERROR_CD As String = "TOIAWASE_ERROR_CD"
    ''' <summary>お問い合わせ状況(奈良)</summary>
    Public Const TOIAWASE_STATUS_TK As String = "TOIAWASE_STATUS_TK"
    ''' <summary>お問い合わせ状況(メール)</summary>
    Public Const TOIAWASE_STATUS_MAIL As String = "TOIAWASE_STATUS_MAIL"
    ''' <summary>発注元情報リスト</summary>
    Public Const HATTEN_INFO As String = "HATTEN_INFO"
    ''' <summary>24a ヤマトミニテープ割当枠</summary>
    Public Const NHS_KEISYO As String = "NHS_KEISYO"
    ''' <summary>24a クロネコメール便テープ割当枠</summary>
    Public Const TIS_KEISYO As String = "TIS_KEISYO"
    ''' <summary>24a クロネコサイズテープ割当枠</summary>
    Public Const CMS_KEISYO As String = "CMS_KEISYO"
    ''' <summary>棚照合の箱詰め済品保持期間</summary>
    Public Const HAKOZUMI_HOJI_DATE As String = "HAKOZUMI_HOJI_DATE"
    ''' <summary>棚照合の未箱詰め品保持期間</summary>
    Public Const MIHAKO_HOJI_DATE As String = "MIHAKO_HOJI_DATE"
    ''' <summary>消費税</summary>
    Public Const SYOHIZEI As String = "SYOHIZEI"
    ''' <summary>サイズ設定可否</summary>
    Public Const SHOHIN_SIZE_SET As String = "SHOHIN_SIZE_SET"
    ''' <summary>履歴の表示件数</summary>
    Public Const RIREKI_SHOW_COUNT As String = "RIREKI_SHOW_COUNT"
    ''' <summary>送り状の採番単位</summary>
    Public Const OKURIJO_SAIBAN As String = "OKURIJO_SAIBAN"
    ''' <summary>指定可能出荷日設定</summary>
    Public Const SYUKA_DATE_SET As String = "SYUKA_DATE_SET"
    ''' <summary>受付日印字採否</summary>
    Public Const UKETUKEBI_INJI As String = "UKETUKEBI_INJI"
    ''' <summary>使用プリンタータイプ</summary>
    Public Const USE_PRINTER_TYPE As String = "USE_PRINTER_TYPE"
    ''' <summary>お届け予定日チェックの相対土曜</summary>
    Public Const OTODOKE_YOTEI_DATE_CHK As String = "OTODOKE_YOTEI_DATE_CHK"
    ''' <summary>お届け予定日設定</summary>
    Public Const OTODOKE_YOTEI_DATE_SET As String = "OTODOKE_YOTEI_DATE_SET"
    ''' <summary>出荷予定ファイルの取込パターン</summary>
    Public Const IMPORT_PATTERN As String = "IMPORT_PATTERN"
    ''' <summary>送り状分割項目１</summary>
    Public Const OKURIJO_SORT_ITEM1 As String = "OKURIJO_SORT_ITEM1"
    ''' <summary>送り状分割項目２</summary>
    Public Const OKURIJO_SORT_ITEM2 As String = "OKURIJO_SORT_ITEM2"
    ''' <summary>送り状分割項目３</summary>
    Public Const OKURIJO_SORT_ITEM3 As String = "OKURIJO_SORT_ITEM3"
    ''' <summary>メール配信分割項目１</summary>
    Public Const MAIL_SORT_ITEM1 As String = "MAIL_SORT_ITEM1"
    ''' <summary>メール配信分割項目２</summary>
    Public Const MAIL_SORT_ITEM2 As String = "MAIL_SORT_ITEM2"
    ''' <summary>メール配信分割項目３</summary>
    Public Const MAIL_SORT_ITEM3 As String = "MAIL_SORT_ITEM3"
    ''' <summary>システムパスワード</summary>
    Public Const SYSTEM_PASSWORD As String = "SYSTEM_PASSWORD"
    ''' <summary>出荷予定ファイル除外品分割出力</summary>
    Public Const DIVIDE_SYUKA_YOTEI_FILE As String = "DIVIDE_SYUKA_YOTEI_FILE"
    ''' <summary>郵便番号7桁対応</summary>
    Public Const USE_YUBIN7 As String = "USE_YUBIN7"
    ''' <summary>検索キー1</summary>
    Public Const SEARCH_KEY1 As String = "SEARCH_KEY1"
    ''' <summary>検索キー2</summary>
    Public Const SEARCH_KEY2 As String = "SEARCH_KEY2"
    ''' <summary>検索キー3</summary>
    Public Const SEARCH_KEY3 As String = "SEARCH_KEY3"
    '''<summary>検索キー4</summary>
    Public Const SEARCH_KEY4 As String = "SEARCH_KEY4"
    '''<summary>検索キー5</summary>
    Public Const SEARCH_KEY5 As String = "SEARCH_KEY5"
    ''' <summary>納品書金額印字枠1</summary>
    Public Const NOHINSYO_KINGAKU_WAKU1 As String = "NOHINSYO_KINGAKU_WAKU1"
    ''' <summary>納品書金額印字枠2</summary>
    Public Const NOHINSYO_KINGAKU_WAKU2 As String = "NOHINSYO_KINGAKU_WAKU2"
    ''' <summary>納品書金額印字枠3</summary>
    Public Const NOHINSYO_KINGAKU_WAKU3 As String = "NOHINSYO_KINGAKU_WAKU3"
    ''' <summary>納品書金額印字枠4</summary>
    Public Const NOHINSYO_KINGAKU_WAKU4 As String = "NOHINSYO_KINGAKU_WAKU4"
    ''' <summary>納品書金額印字枠5</summary>
    Public Const NOHINSYO_KINGAKU_WAKU5 As String = "NOHINSYO_KINGAKU_WAKU5"
    ''' <summary>ＣＭＳ適用出荷日設定</summary>
    Public Const SYUKA_EXP_PATTERN As String = "SYUKA_EXP_PATTERN"
    ''' <summary>Kクロネコマイページを開くかの設定</summary>
    Public Const KURONEKO_MYPAGE_OPEN As String = "KURONEKO_MYPAGE_OPEN"
    ''' <summary>届け先読込の禁止</summary>
    Public Const NOT_SYUKKASHIJIM_READ As String = "NOT_SYUKKASHIJIM_READ"
    ''' <summary>採番単位</summary>
    Public Const SAIBAN_UNIT As String = "SAIBAN_UNIT"
    ''' <summary>小口伝票設定</summary>
    Public Const KOGUCHI_PRINT_SET As String = "KOGUCHI_PRINT_SET"
    ''' <summary>並列印刷機能</summary>
    Public Const PRINT_PARALLEL As String = "PRINT_PARALLEL"
    ''' <summary>分割印刷機能使用</summary>
    Public Const DIVIDE_PRINT As String = "DIVIDE_PRINT"
    ''' <summary>アップデートプログラム起動の有効</summary>
    Public Const UPGRADER_ENABLE As String = "UPGRADER_ENABLE"
    ''' <summary>システムスリープ時間</summary>
    Public Const SYSTEM_SLEEP As String = "SYSTEM_SLEEP"
    ''' <summary>郵便番号(7桁)取込時編集区分(YES:編集 /NO:編集)</summary>
    Public Const TDK_ZIPADDR_EDIT_KBN As String = "TDK_ZIPADDR_EDIT_KBN"
    ''' <summary>BUSINESSアカウント</summary>
    Public Const BUSINESS_ACCOUNT As String = "BUSINESS_ACCOUNT"
    ''' <summary>BUSINESSパスワード</summary>
    Public Const BUSINESS_PASSWORD As String = "BUSINESS_PASSWORD"
    ''' <summary>個別商品マスタの登録種類</summary>
    Public Const KOBETSU_MASTER_KANRI_TYPE As String = "KOBETSU_MASTER_KANRI_TYPE"
    ''' <summary>数量表示採否</summary>
    Public Const UNIT_SURYO_MODE As String = "UNIT_SURYO_MODE"
    ''' <summary>送り状箱処理方法</summary>
    Public Const OKURIJO_WAKU_KANRI_TYPE As String = "OKURIJO_WAKU_KANRI_TYPE"
    ''' <summary>メール配信依頼書のタイトル部分をヤマト午前中、及び電話欄の表示・非表示を設定可能にする</summary>
    Public Const MAIL_NHS_TEL_VISIBLE As String = "MAIL_NHS_TEL_VISIBLE"
    ''' <summary>システム終了時終了確認の必要性</summary>
    Public Const CONFIRM_EXIT_SYSTEM As String = "CONFIRM_EXIT_SYSTEM"
    ''' <summary>データベースタイムスタンプ</summary>
    Public Const HIMODUKE_DATA_SET_TIMESTAMP As String = "HIMODUKE_DATA_SET_TIMESTAMP"
    ''' <summary>履歴の検索以外は当日のみ表示</summary>
    Public Const RIREKI_TODAY_ONLY As String = "RIREKI_TODAY_ONLY"
    ''' <summary>送り状枠チェックをデフォルトで使用するか</summary>
    Public Const OKURIJO_USE_DEFAULT As String = "OKURIJO_USE_DEFAULT"
    ''' <summary>ヤマトの料金不足の詳細（コード一覧の更新で使った最新コードだけを更新対象とする）</summary>
    Public Const NHS_UPDATE_KBN As String = "NHS_UPDATE_KBN"
    ''' <summary>出荷指示の重複チェック項目</summary>
    Public Const CHK_SYUKASIJI_KEY As String = "CHK_SYUKASIJI_KEY"
    ''' <summary>紐づけの★の送信先を分ける</summary>
    Public Const HIMODUKE_DIVIDE_MAIL As String = "HIMODUKE_DIVIDE_MAIL"
    ''' <summary>サポートがリモートするための管理番号</summary>
    Public Const SUPPORT_KANRI_BANGO As String = "SUPPORT_KANRI_BANGO"
    ''' <summary>他拠点の顧客成約処理を許可する</summary>
    Public Const USE_TAKYOTEN As String = "USE_TAKYOTEN"
    ''' <summary>拠点モードの処理中のマスター</summary>
    Public Const USERMODE_KYOTEN_MST As String = "USERMODE_KYOTEN_MST"
    ''' <summary>マスターパック時のお届け予定日</summary>
    Public Const MST_HAKO_OTODOKE_YOTEI_DATE As String = "MST_HAKO_OTODOKE_YOTEI_DATE"
    ''' <summary>終了時にバックアップを取る候補を選択可能にする</summary>
    Public Const EXIT_BACKUP As String = "EXIT_BACKUP"
    ''' <summary>運賃計算コード(郵便７桁から、運賃計算コードを割り出したい)</summary>
    Public Const UNCHIN_SKS_CODE As String = "UNCHIN_SKS_CODE"
    ''' <summary>51a 受入停止MST中のデータを送状一覧からメールで配信可能にする</summary>
    Public Const USE_NIUKE_TEISHI_MST_RCV As String = "USE_NIUKE_TEISHI_MST_RCV"
    ''' <summary>51a 受入停止MST情報取込対象をロック</summary>
    Public Const LOCK_NIUKE_TEISHI_MST_RCV As String = "LOCK_NIUKE_TEISHI_MST_RCV"
    ''' <summary>51a 最終受入停止MST情報取込日時</summary>
    Public Const INFO_NIUKE_TEISHI_MST As String = "INFO_NIUKE_TEISHI_MST"
    ''' <summary>60a 送り状作成に使用するB2のURL</summary>
    Public Const B2_URL As String = "B2_URL"
    ''' <summary>60a 顧客コード</summary>
    Public Const B2_SIN_NINUSI_CODE As String = "B2_SIN_NINUSI_CODE"
    ''' <summary>60a 出荷情報を分割する数</summary>
    Public Const B2_SYUKA_DIVIDE_COUNT As String = "B2_SYUKA_DIVIDE_COUNT"
    ''' <summary>60a マスターパックの最終更新日</summary>
    Public Const B2_MASTERPACK_LASTUPDATE As String = "B2_MASTERPACK_LASTUPDATE"
    ''' <summary>60a 取込の送状数のサマリ保存</summary>
    Public Const B2_REQ_OKURIJOWAKU_NUM As String = "B2_REQ_OKURIJOWAKU_NUM"
    ''' <summary>60a 取込のパーセント数のサマリ保存</summary>
    Public Const B2_REQ_OKURIJOWAKU_PER As String = "B2_REQ_OKURIJOWAKU_PER"
    ''' <summary>49a 送り状一覧 出荷情報Ver2 売上キャンセル抽出依頼日時</summary>
    Public Const B2_SHIPPING_INFO2_REQUEST As String = "B2_SHIPPING_INFO2_REQUEST"
    ''' <summary>20a プロキシ認証情報リスト</summary>
    Public Const B2_PROXY_AUTH As String = "B2_PROXY_AUTH"
    ''' <summary>
    ''' This member has no summary and sits between the B2_ connection codes and SEQ_CACHE_SYSDATE.
    ''' The digits and the missing separator before CONTINUE are part of the code string itself, so
    ''' any stored entry must be written exactly as "USE_EXPECT_100CONTINUE" to match.
    ''' </summary>
    Public Const USE_EXPECT_100CONTINUE As String = "USE_EXPECT_100CONTINUE"
    ''' <summary>シーケンスのキャッシュ時のシステム日付</summary>
    Public Const SEQ_CACHE_SYSDATE As String = "SEQ_CACHE_SYSDATE"
    ''' <summary>システムメニューバックアップメニューの表示の採否</summary>
    Public Const MENU_DISPLAY_BACKUP As String = "MENU_DISPLAY_BACKUP"
    ''' <summary>システムメニューマスター管理メニューの表示の採否</summary>
    Public Const MENU_DISPLAY_MASTER As String = "MENU_DISPLAY_MASTER"
    ''' <summary>システムメニューゆうびん７の表示の採否</summary>
    Public Const MENU_DISPLAY_YUBIN7 As String = "MENU_DISPLAY_YUBIN7"
    ''' <summary>システムメニュー西濃の表示の採否</summary>
    Public Const MENU_DISPLAY_SEINO As String = "MENU_DISPLAY_SEINO"
    ''' <summary>システムメニュー佐川の表示の採否</summary>
    Public Const MENU_DISPLAY_SAGAWA As String = "MENU_DISPLAY_SAGAWA"
    ''' <summary>認証住所コード</summary>
    Public Const SIN_NINUSI_CODE As String = "SIN_NINUSI_CODE"
    ''' <summary>適用するレイアウト(MAX/MINI)</summary>
    Public Const USE_MAX_LAYOUT As String = "USE_MAX_LAYOUT"
    ''' <summary>61a 出荷予定ファイルの出荷予定ファイル取込の無い情報の出力形式 orFTPファイル出力設定議事録に有り
    ''' </summary>
    Public Const SYUKA_YOTEI_TYPE As String = "SYUKA_YOTEI_TYPE"
    ''' <summary>61a 送り状一覧出荷情報（メールボックス情報）出力元データについて</summary>
    Public Const SYUKA_YOTEI_OUTPUT_TYPE As String = "SYUKA_YOTEI_OUTPUT_TYPE"
    ''' <summary>27a 証明書チェック</summary>
    Public Const ASP_CERT_CHECK As String = "ASP_CERT_CHECK"
    ''' <summary>27a HTTPS送信</summary>
    Public Const ASP_HTTPS_SEND As String = "ASP_HTTPS_SEND"
    ''' <summary>27a ASPパスワード</summary>
    Public Const ASP_PASSWORD As String = "ASP_PASSWORD"
    ''' <summary>27a ゆうパック送り状発行でDB上の郵便番号クリアを行わない</summary>
    Public Const DMY_YUBIN As String = "DMY_YUBIN"
    ''' <summary>27a プロキシ認証情報</summary>
    Public Const ASP_PROXY_AUTH As String = "ASP_PROXY_AUTH"
    ''' <summary>27a プロキシ認証情報リスト</summary>
    Public Const ASP_PROXY_AUTH_LIST As String = "ASP_PROXY_AUTH_LIST"
    ''' <summary>27a ASP出荷予定データファイル</summary>
    Public Const ASP_SYUKA_YOTEI_FILENAME As String = "ASP_SYUKA_YOTEI_FILENAME"
    ''' <summary>27a ASPURL</summary>
    Public Const ASP_URL As String = "ASP_URL"
    ''' <summary>27a ASPユーザーID</summary>
    Public Const ASP_USER_ID As String = "ASP_USER_ID"
    ''' <summary>7 発日情報から発送元企業コードを作成する</summary>
    Public Const HATU_NINUSI_CODE As String = "HATU_NINUSI_CODE"
    ''' <summary>52 自動運転-取込をするか否か</summary>
    Public Const AT_IMPORT As String = "AT_IMPORT"
    ''' <summary>46 自動運転-印刷をするか否か</summary>
    Public Const AT_PRINT As String = "AT_PRINT"
    ''' <summary>52 自動運転-タイマーインターバル</summary>
    Public Const AT_TIMER_INTERVAL As String = "AT_TIMER_INTERVAL"
    ''' <summary>52 自動運転-インポートフォルダ</summary>
    Public Const AT_IMPORT_FOLDER As String = "AT_IMPORT_FOLDER"
    ''' <summary>52 自動運転-インポートファイルのバックアップ保存フォルダ</summary>
    Public Const AT_BK_FOLDER As String = "AT_BK_FOLDER"
    ''' <summary>52 自動運転-インポートファイルのエラー時保存フォルダ</summary>
    Public Const AT_ERR_FOLDER As String = "AT_ERR_FOLDER"
    ''' <summary>52 自動運転-取込パターン</summary>
    Public Const AT_IMPORT_PATTERN As String = "AT_IMPORT_PATTERN"
    ''' <summary>52 自動運転-取込対象ファイル形式</summary>
    Public Const AT_FILE_FORM As String = "AT_FILE_FORM"
    ''' <summary>52 自動運転-インポートトリガー</summary>
    Public Const AT_TRIGGER_INFO As String = "AT_TRIGGER_INFO"
    ''' <summary>52 自動運転-インポート対象の運賃計算コード</summary>
    Public Const AT_UNCHIN_SKS_CODE As String = "AT_UNCHIN_SKS_CODE"
    ''' <summary>52 自動運転-フォルダポーリングの方式</summary>
    Public Const AT_FILE_CHECK As String = "AT_FILE_CHECK"
    ''' <summary>52 自動運転-取込処理中、ファイル中の数値/日付チエックエラーの個数が0ではない時、取込を動的に停止する個数</summary>
    Public Const AT_ERR_OUTPUT As String = "AT_ERR_OUTPUT"
    ''' <summary>52 自動運転-エラー時保存フォルダ-指定日数以内のデータを削除</summary>
    Public Const AT_DELETE_DATE As String = "AT_DELETE_DATE"
    ''' <summary>52 自動運転-取込警告対象の取込の状況</summary>
    Public Const AT_WARNING_IMPORT As String = "AT_WARNING_IMPORT"
    ''' <summary>52 自動運転-取込単位</summary>
    Public Const AT_IMPORT_UNIT As String = "AT_IMPORT_UNIT"
    ''' <summary>52 自動運転-フォルダポーリングの方式リスト</summary>
    Public Const AT_FILE_CHECK_LIST As String = "AT_FILE_CHECK_LIST"
    ''' <summary>52 自動運転-取込単位リスト</summary>
    Public Const AT_IMPORT_UNIT_LIST As String = "AT_IMPORT_UNIT_LIST"
    ''' <summary>52 自動運転-前回取込実施日</summary>
    Public Const IMPORT_HISTORY_DATE As String = "IMPORT_HISTORY_DATE"
    ''' <summary>自動運転-フラグ書込用ファイルの有無</summary>
    Public Const AT_WRITELOG_FLG As String = "AT_WRITELOG_FLG"
    ''' <summary>自動取込可能なファイル数上限</summary>
    Public Const AT_TORIKOMI_FILE_LIMIT As String = "AT_TORIKOMI_FILE_LIMIT"

    ''' <summary>24l テンプレート一覧-取込日</summary>
    Public Const TPL_TORIKOMI_DATE As String = "TPL_TORIKOMI_DATE"
    ''' <summary>24l テンプレート一覧-取込数</summary>
    Public Const TPL_TORIKOMI_CNT As String = "TPL_TORIKOMI_CNT"
    ''' <summary>24l テンプレート一覧-出荷日</summary>
    Public Const TPL_SYUKKA_DATE As String = "TPL_SYUKKA_DATE"
    ''' <summary>24l テンプレート一覧-送り状種別</summary>
    Public Const TPL_OKURIJO_SYUBETSU As String = "TPL_OKURIJO_SYUBETSU"
    ''' <summary>24l テンプレート一覧-常温・冷蔵区分</summary>
    Public Const TPL_COOL_KBN As String = "TPL_COOL_KBN"
    ''' <summary>24l テンプレート一覧-出力種別(検索Key)</summary>
    Public Const TPL_PRINTTYPE_KEY As String = "TPL_PRINTTYPE_KEY"
    ''' <summary>24l テンプレート一覧-出力種別(区分)</summary>
    Public Const TPL_PRINTTYPE_KBN As String = "TPL_PRINTTYPE_KBN"
    ''' <summary>
    ''' This is the only member of the TPL_ template-list group without a summary. Its neighbours
    ''' come in pairs that differ only by a _KEY or _KBN ending, such as TPL_PRINTTYPE_KEY and
    ''' TPL_PRINTTYPE_KBN, TPL_PAGEBREAK_KEY and TPL_PAGEBREAK_KBN, and TPL_PAGEORDER_KEY and
    ''' TPL_PAGEORDER_KBN. Their summaries mark one as a search key and the other as a category,
    ''' whereas this flag is a single code.
    ''' </summary>
    Public Const TPL_HINMST_USEFLG As String = "TPL_HINMST_USEFLG"
    ''' <summary>24l テンプレート一覧-改頁条件区分(検索Key)</summary>
    Public Const TPL_PAGEBREAK_KEY As String = "TPL_PAGEBREAK_KEY"
    ''' <summary>24l テンプレート一覧-並び順区分(検索Key)</summary>
    Public Const TPL_PAGEORDER_KEY As String = "TPL_PAGEORDER_KEY"
    ''' <summary>24l テンプレート一覧-改頁条件区分(区分)</summary>
    Public Const TPL_PAGEBREAK_KBN As String = "TPL_PAGEBREAK_KBN"
    ''' <summary>24l テンプレート一覧-並び順区分(区分)</summary>
    Public Const TPL_PAGEORDER_KBN As String = "TPL_PAGEORDER_KBN"
    ''' <summary>11h 在庫管理-抽出形式-抽出条件</summary>
    Public Const INV_EXTR_CONDI As String = "INV_EXTR_CONDI"
    ''' <summary>11h 在庫管理-抽出形式-抽出チェック条件</summary>
    Public Const INV_EXTR_CHK As String = "INV_EXTR_CHK"
    ''' <summary>11h 在庫管理-検索設定-検索条件</summary>
    Public Const INV_SEARCH_CONDI As String = "INV_SEARCH_CONDI"

    ''' <summary>31d 健品CSVの出力形式区分</summary>
    Public Const KNP_KENPINKINOU_KBN As String = "KNP_KENPINKINOU_KBN"
    ''' <summary>31d 紐付けデータ出力区分</summary>
    Public Const KNP_HIMODATA_KBN As String = "KNP_HIMODATA_KBN"

    ''' <summary>バーコード・CODE-128を印字するか否かフラグ[2020/07/28]</summary>
    Public Const USE_CODE128_SYUKASIJI As String = "USE_CODE128_SYUKASIJI"
    ''' <summary>バーコード・CODE-39を印字するか否かフラグ[2020/10/01]</summary>
    Public Const USE_CODE39_SYUKASIJI As String = "USE_CODE39_SYUKASIJI"
    ''' <summary>バーコード・QRを印字するか否かフラグ[2020/11/27]</summary>
    Public Const USE_QR_SYUKASIJI As String = "USE_QR_SYUKASIJI"

    ''' <summary>1D キオスクASK2を使用するか否か(0：使用する / 1：使用しない)</summary>
    Public Const ASK_USE_KBN As String = "ASK_USE_KBN"
    ''' <summary>1D ASK2通信エラーのエラーコード</summary>
    Public Const ASK_ERROR_CD As String = "ASK_ERROR_CD"
    ''' <summary>1D ASK2預かり登録用通信設定</summary>
    Public Const ASK_API_YOSIN_TOROKU As String = "ASK_API_YOSIN_TOROKU"
    ''' <summary>1D ASK2預かり取消用通信設定</summary>
    Public Const ASK_API_YOSIN_TORIKESI As String = "ASK_API_YOSIN_TORIKESI"
    ''' <summary>1D ASK2出荷登録用通信設定</summary>
    Public Const ASK_API_SHUKA_TOROKU As String = "ASK_API_SHUKA_TOROKU"

    ''' <summary>保守プログラムへのエクスポートをするフォルダ</summary>
    Public Const AT_EXPORT_FOLDER As String = "AT_EXPORT_FOLDER"
    ''' <summary>
    ''' This undocumented member is distinct from AT_EXPORT_FOLDER above because the strings differ,
    ''' so the two are separate entries. A little further down, USE_SC_7 is a member whose value
    ''' cannot match its identifier: it stores "USE_SC-7" with a hyphen, which a Visual Basic name
    ''' cannot contain. Later still, NIATUKAI holds "HENKAN_TBL_NIATSUKAI", so the member name and
    ''' the stored code differ there too.
    ''' </summary>
    Public Const SK_EXPORT_FOLDER As String = "SK_EXPORT_FOLDER"
    ''' <summary>0KB伝票を作成するパス</summary>
    Public Const ZERO_BYTE_FILE_PATH As String = "ZERO_BYTE_FILE_PATH"
    ''' <summary>サポートメッセージ</summary>
    Public Const SUPPORT_MESSAGE As String = "SUPPORT_MESSAGE"
    ''' <summary>プリンター切替機能</summary>
    Public Const SWITCHING_DEFAULT_PRINTER As String = "SWITCHING_DEFAULT_PRINTER"

    ''' <remarks>30e 新規出荷分取込設定</remarks>
    Public Const USE_SC_7 As String = "USE_SC-7"

    ''' <summary>データベースタイムアウト</summary>
    Public Const DATABASE_TIMEOUT As String = "DATABASE_TIMEOUT"
    ''' <summary>データベースVACUUMRUN実施</summary>
    Public Const RUN_VACUUM As String = "RUN_VACUUM"

    ''' <summary>印刷対象一括設定-CSV対象区分</summary>
    Public Const ALL_PRINT_KBN As String = "ALL_PRINT_KBN"

    ''' <summary>問い合わせするタイミング(一覧表示数)</summary>
    Public Const CHK_TOIAWASE_CNT As String = "CHK_TOIAWASE_CNT"

    ''' <summary>A4納品書用レーザー 印字対象区分</summary>
    Public Const LASER_A4NOHINSYO_PRT_KBN As String = "LASER_A4NOHINSYO_PRT_KBN"
    ''' <summary>A4納品書用レーザー 印字対象区分リスト用</summary>
    Public Const CMB_A4NOHINSYO_PRT_KBN As String = "CMB_A4NOHINSYO_PRT_KBN"
    ''' <summary>郵便番号(7桁)問い合わせ時送り状取込時区分(YES:問合わせ /NO:問合わせ)</summary>
    Public Const TDK_ZIPADDR_CHK_KBN As String = "TDK_ZIPADDR_CHK_KBN"

    ''' <summary>82 出荷予定ファイルの取込が無い場合の 初期の画面での選択パターン</summary>
    Public Const DEFAULT_SYUKA_YOTEI_OUTPUT_PATTERN As String = "DEFAULT_SYUKA_YOTEI_OUTPUT_PATTERN"
    ''' <summary>19h 送り状一覧の初期選択値</summary>
    Public Const OKURIJO_SYUBETU As String = "OKURIJO_SYUBETU"
    ''' <summary>19h レーザー・サーマル切り替え</summary>
    Public Const REPORT_CLASS_NAME_LIST As String = "REPORT_CLASS_NAME_LIST"
    ''' <summary>19h レーザー選択時の送り状選択</summary>
    Public Const OKURIJO_TYPE_LASER As String = "OKURIJO_TYPE_LASER"
    ''' <summary>19h サーマル選択時の送り状選択</summary>
    Public Const OKURIJO_TYPE_THERMAL As String = "OKURIJO_TYPE_THERMAL"

    ''' <summary>22b 荷扱い区分</summary>
    Public Const NIATUKAI As String = "HENKAN_TBL_NIATSUKAI"
    ''' <summary>31b 複数配送会社使用区分</summary>
    Public Const USE_FUKUSU_UNSO_KAISHA As String = "USE_FUKUSU_UNSO_KAISHA"
    ''' <summary>31b 適用する運送会社名</summary>
    Public Const UNSO_KAISHA As String = "UNSO_KAISHA"

    ''' <summary>31b 佐川企業入力設定</summary>
    Public Const SAGAWA_OKURIJOWAKU_SETTING As String = "SAGAWA_OKURIJOWAKU_SETTING"
    ''' <summary>31b 佐川企業入力設定)</summary>
    Public Const SAGAWA_HATSUTEN_SETTING1 As String = "SAGAWA_HATSUTEN_SETTING1"
    ''' <summary>31b 佐川企業入力設定)</summary>
    Public Const SAGAWA_HATSUTEN_SETTING2 As String = "SAGAWA_HATSUTEN_SETTING2"
    ''' <summary>佐川ご依頼主コード</summary>
    Public Const SAGAWA_CUSTMOER_CODE As String = "SAGAWA_CUSTMOER_CODE"
    ''' <summary>佐川納品書発行情報</summary>
    Public Const NOHIN_SITEI_TIME_KBN_SAGAWA As String = "NOHIN_SITEI_TIME_KBN_SAGAWA"
    ''' <summary>12c 納品書の日付指定入力時に固定となる日付</summary>
    Public Const SAGAWA_NIOKURININ_DATA As String = "SAGAWA_NIOKURININ_DATA"
    ''' <summary>17d 重量コード指定</summary>
    Public Const SAGAWA_WEIGHT_CODE As String = "SAGAWA_WEIGHT_CODE"
    ''' <summary>17d 下20000情報</summary>
    Public Const SAGAWA_USE_HOKEN As String = "SAGAWA_USE_HOKEN"
    ''' <summary>28d 代行荷主区分</summary>
    Public Const SAGAWA_DAIKO_NINUSHI_KBN As String = "SAGAWA_DAIKO_NINUSHI_KBN"
    ''' <summary>佐川出荷指示データ</summary>
    Public Const SAGAWA_SYUKA_IRAI_DATA As String = "SAGAWA_SYUKA_IRAI_DATA"
    ''' <summary>16d 下20000情報</summary>
    Public Const SAGAWA_SIWAKE_CHECK As String = "SAGAWA_SIWAKE_CHECK"
    ''' <summary>31b 西濃企業入力設定</summary>
    Public Const SEINO_OKURIJOWAKU_SETTING As String = "SEINO_OKURIJOWAKU_SETTING"
    ''' <summary>31b 西濃企業入力設定)</summary>
    Public Const SEINO_HATSUTEN_SETTING As String = "SEINO_HATSUTEN_SETTING"
    ''' <summary>西濃運送会社名</summary>
    Public Const SEINO_UNSOKAISHA_SETTING As String = "SEINO_UNSOKAISHA_SETTING"
    ''' <summary>西濃ご依頼主コード</summary>
    Public Const SEINO_CUSTMOER_CODE As String = "SEINO_CUSTMOER_CODE"
    ''' <summary>西濃納品書発行情報</summary>
    Public Const NOHIN_SITEI_TIME_KBN_SEINO As String = "NOHIN_SITEI_TIME_KBN_SEINO"
    ''' <summary>44b 一体運賃の商品受取書の発行タイプ</summary>
    Public Const SEINO_USE_SHOHIN_UKETORI_SHO As String = "SEINO_USE_SHOHIN_UKETORI_SHO"
    ''' <summary>西濃出荷指示データ</summary>
    Public Const SEINO_SYUKA_IRAI_DATA As String = "SEINO_SYUKA_IRAI_DATA"
    ''' <summary>50c 重量コード指定</summary>
    Public Const SEINO_WEIGHT_CODE As String = "SEINO_WEIGHT_CODE"
    ''' <summary>50c 個人情報保護空白防止対応</summary>
    Public Const SEINO_USE_KOJIN As String = "SEINO_USE_KOJIN"
    ''' <summary>19h 自動運転-取込ファイルのバックアップ時に、ファイルの日付をファイル名に付与する</summary>
    Public Const TORIKOMI_FILE_RENAME As String = "TORIKOMI_FILE_RENAME"

    ''' <summary>
    ''' This member has no summary. The groups that follow are tagged with a number in their
    ''' summaries, but they are not sorted by it: 148 precedes 130, and 153 comes before 150. New
    ''' members can therefore go anywhere, and the compiler rejects duplicate identifiers but not
    ''' two members holding the same string value.
    ''' </summary>
    Public Const REPRINT_FROM_FIRST As String = "REPRINT_FROM_FIRST"

    ''' <summary>092 紐付けで印刷済の時、送信済にしない</summary>
    Public Const NOT_MAIL_MSG_DISPLAY As String = "NOT_MAIL_MSG_DISPLAY"

    ''' <summary>093 Ｗｅｂニュース</summary>
    Public Const WEB_NEWS_URL As String = "WEB_NEWS_URL"
    ''' <summary>093 送り状取込のボタン</summary>
    Public Const GETINFO As String = "GETINFO"
    ''' <summary>093 情報取込の送り状取込</summary>
    Public Const GETINFO_MEISAI As String = "GETINFO_MEISAI"

    ''' <summary>096 JP発日情報のフォルダ設定</summary>
    Public Const JP_HATSUTEN_SETTING1 As String = "JP_HATSUTEN_SETTING1"
    ''' <summary>096 JP依頼主情報のフォルダ設定</summary>
    Public Const JP_CUSTOMER_CODE As String = "JP_CUSTOMER_CODE"
    ''' <summary>096 JP企業入力設定</summary>
    Public Const JP_OKURIJOWAKU_SETTING As String = "JP_OKURIJOWAKU_SETTING"
    ''' <summary>096 JP出荷指示データ</summary>
    Public Const JP_SYUKA_IRAI_DATA As String = "JP_SYUKA_IRAI_DATA"
    ''' <summary>096 JPメニュー設定</summary>
    Public Const MENU_DISPLAY_JP As String = "MENU_DISPLAY_JP"
    ''' <summary>096 JP納品書発行情報</summary>
    Public Const NOHIN_SITEI_TIME_KBN_JP As String = "NOHIN_SITEI_TIME_KBN_JP"
    ''' <summary>096 JPサイズ指定リスト</summary>
    Public Const JP_SHOHIN_SIZE_SET As String = "JP_SHOHIN_SIZE_SET"
    ''' <summary>096 送り状作成時のJP差出人情報</summary>
    Public Const JP_COMPANY_INFO As String = "JP_COMPANY_INFO"

    ''' <summary>097 EAZY使用区分</summary>
    Public Const USE_EAZY As String = "USE_EAZY"
    ''' <summary>097 配達場所指定</summary>
    Public Const HAITATSU_BASYO_SITEI_CODE As String = "HAITATSU_BASYO_SITEI_CODE"

    ''' <summary>098 自動運転 取込ファイルがない場合オーダーメール送信するか</summary>
    Public Const OYT_MAIL_WARNING_IMPORT As String = "OYT_MAIL_WARNING_IMPORT"

    ''' <summary>099 ＣＳ-ＳＦＴＰ設定</summary>
    Public Const CS_SFTP_SETTING As String = "CS_SFTP_SETTING"
    ''' <summary>099 ＣＳ-ＳＦＴＰ接続設定</summary>
    Public Const CS_SFTP_CONNECTION_SETTING As String = "CS_SFTP_CONNECTION_SETTING"
    ''' <summary>099 出荷日適用項目</summary>
    Public Const SYUKA_EXP_BASE_ITEM As String = "SYUKA_EXP_BASE_ITEM"

    ''' <summary>101 クロネコ・由メール送信の有効区分</summary>
    Public Const KURONEKO_YU_MAIL_ENABLE As String = "KURONEKO_YU_MAIL_ENABLE"

    ''' <summary>101 クロネコ・由メール変換先</summary>
    Public Const KURONEKO_YU_MAIL_HENKANSAKI As String = "KURONEKO_YU_MAIL_HENKANSAKI"

    ''' <summary>101 クロネコ・由メール依頼書送信依存情報</summary>
    Public Const KURONEKO_YU_MAIL_CONINFO As String = "KURONEKO_YU_MAIL_CONINFO"

    ''' <summary>101 クロネコ・由メール送り状出力用・レポートクラス変換先</summary>
    Public Const KURONEKO_YU_MAIL_CONV_REPORT_CLASS As String = "KURONEKO_YU_MAIL_CONV_REPORT_CLASS"

    ''' <summary>101 クロネコ・由メール送り状出力用・送り状種別変換先</summary>
    Public Const KURONEKO_YU_MAIL_CONV_OKURIJYO_TYPE As String = "KURONEKO_YU_MAIL_CONV_OKURIJYO_TYPE"

    ''' <summary>101 クロネコ・由メール送り状出力用・紋言変換先</summary>
    Public Const KURONEKO_YU_MAIL_CONV_MONGON As String = "KURONEKO_YU_MAIL_CONV_MONGON"

    ''' <summary>148 クロネコ・由パケット変換先</summary>
    Public Const KURONEKO_YU_PACKET_HENKANSAKI As String = "KURONEKO_YU_PACKET_HENKANSAKI"

    ''' <summary>130 クロネコ・由パケット仕分けデータ一覧・表示年月</summary>
    Public Const KURONEKO_YU_PACKET_SIWAKE_CREATE_DATE As String = "KURONEKO_YU_PACKET_SIWAKE_CREATE_DATE"

    ''' <summary>153 クロネコ・由パケット使用区分</summary>
    Public Const KURONEKO_YU_PACKET_ENABLE As String = "KURONEKO_YU_PACKET_ENABLE"

    ''' <summary>150 クロネコ・由メール変換先マスター</summary>
    Public Const KURONEKO_YU_MAIL_HENKANSAKI_MASTER As String = "KURONEKO_YU_MAIL_HENKANSAKI_MASTER"

    ''' <summary>151 クロネコ・由パケット変換先マスター</summary>
    Public Const KURONEKO_YU_PACKET_HENKANSAKI_MASTER As String = "KURONEKO_YU_PACKET_HENKANSAKI_MASTER"

    ''' <summary>152 事業所マスター情報同期時の取込中ロック</summary>
    Public Const LOCK_JIGYOSYO_MST_RCV As String = "LOCK_JIGYOSYO_MST_RCV"

    ''' <summary>152 クロネコ・由パケット変換先マスター情報同期時の取込中ロック</summary>
    Public Const LOCK_KYP_HENKANSAKI_MST_RCV As String = "LOCK_KYP_HENKANSAKI_MST_RCV"

    ''' <summary>152 発日変換マスター情報同期時の取込中ロック</summary>
    Public Const LOCK_HATUCHI_HANTEI_MST_RCV As String = "LOCK_HATUCHI_HANTEI_MST_RCV"

    ''' <summary>159 クロネコ・由パケット 拠点追加時初期設定拠点</summary>
    Public Const KURONEKO_YU_PACKET_KYOTEN_ADD_DEFAULT As String = "KURONEKO_YU_PACKET_KYOTEN_ADD_DEFAULT"

    ''' <summary>163 Nekoposu ニップへのSFTP経由での依頼書送信</summary>
    Public Const NEKOPOSU_CONINFO As String = "NEKOPOSU_CONINFO"
    ''' <summary>164 ユーパケットへのメール経由での依頼書送信</summary>
    Public Const KURONEKO_YU_PACKET_CONINFO As String = "KURONEKO_YU_PACKET_CONINFO"

    '' サイズコード設定関連 Start
    ''' <summary>164 ユーパケットの商品設定リスト(読込用))</summary>
    Public Const KURONEKO_YU_PACKET_SHOHIN_SIZE_LIST As String = "KURONEKO_YU_PACKET_SHOHIN_SIZE_LIST"
    ''' <summary>164 ユーパケットの商品設定リスト(設定用)</summary>
    Public Const KURONEKO_YU_PACKET_SHOHIN_SIZE_SET As String = "KURONEKO_YU_PACKET_SHOHIN_SIZE_SET"
    '' サイズコード設定関連 End

    ''' <summary>164 事業所マスター情報配信日時</summary>
    Public Const INFO_JIGYOSYO_MST As String = "INFO_JIGYOSYO_MST"
    ''' <summary>164 クロネコ・由パケット変換先マスター配信日時</summary>
    Public Const INFO_KURONEKO_YU_PACKET_HENKAN_MST As String = "INFO_KURONEKO_YU_PACKET_HENKAN_MST"
    ''' <summary>164 発日変換マスター配信日時</summary>
    Public Const INFO_HATUCHI_HANTEI_MST As String = "INFO_HATUCHI_HANTEI_MST"

End Class
End Namespace

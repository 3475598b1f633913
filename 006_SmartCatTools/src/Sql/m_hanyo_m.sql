-- 汎用マスタ（バージョンアップで使う行）。列の順序は MHanyoMDbManagerBase.ColIndex と同じ（Select * を位置で読みます）。
-- キーの数値は NULL を読めない（ItemDec）ため既定値 0。
CREATE TABLE m_hanyo_m (
  hanyo_code varchar(64) NOT NULL,
  hanyo_key numeric NOT NULL,
  add_date_time varchar(19),
  upd_date_time varchar(19),
  key1_char varchar(256),
  key2_char varchar(256),
  key3_char varchar(256),
  key1_number numeric NOT NULL DEFAULT 0,
  key2_number numeric NOT NULL DEFAULT 0,
  key3_number numeric NOT NULL DEFAULT 0,
  naiyo1_char varchar(1000),
  naiyo2_char varchar(1000),
  naiyo3_char varchar(1000),
  naiyo4_char varchar(1000),
  naiyo5_char varchar(1000),
  naiyo1_number numeric,
  naiyo2_number numeric,
  naiyo3_number numeric,
  naiyo4_number numeric,
  naiyo5_number numeric,
  naiyo1_float numeric,
  naiyo2_float numeric,
  naiyo3_float numeric,
  naiyo4_float numeric,
  naiyo5_float numeric,
  naiyo1_kbn varchar(10),
  naiyo2_kbn varchar(10),
  naiyo3_kbn varchar(10),
  naiyo4_kbn varchar(10),
  naiyo5_kbn varchar(10),
  PRIMARY KEY (hanyo_code, hanyo_key)
);
-- サーバーのバージョン（key1_char '1'、内容１：バージョン、内容２：リリース番号）。端末の行（key1_char '2'、key2_char 端末名）は起動時に追加されます。
INSERT INTO m_hanyo_m (hanyo_code, hanyo_key, key1_char, naiyo1_char, naiyo2_char) VALUES ('VERUP_SYS_VERSION', 1, '1', '4.3.0', '100');
-- サーバーのバージョンアップの排他用レコード
INSERT INTO m_hanyo_m (hanyo_code, hanyo_key) VALUES ('VERUP_LOCK_REC', 1);
-- 「N日後に表示する」の日数、標準版以外の利用(1:可)、サポート管理番号（初期値 Sc_0000 のままでは起動できません）
INSERT INTO m_hanyo_m (hanyo_code, hanyo_key, naiyo1_char) VALUES ('VERUP_NEXT_DAYS', 1, '7');
INSERT INTO m_hanyo_m (hanyo_code, hanyo_key, naiyo1_char) VALUES ('VERUP_USE_CUSTOMIEZE', 1, '0');
INSERT INTO m_hanyo_m (hanyo_code, hanyo_key, naiyo1_char) VALUES ('SUPPORT_KANRI_BANGO', 1, 'Sc_0000');
-- 汎用マスタ見出し
CREATE TABLE m_hanyo_h (
  hanyo_code varchar(64) NOT NULL,
  add_date_time varchar(19),
  upd_date_time varchar(19),
  hanyo_name varchar(256),
  PRIMARY KEY (hanyo_code)
);
-- 汎用マスタ履歴（連番は m_hanyo_m_upd_seq から、区分は 0:追加 1:更新 2:削除 / 0:更新前 1:更新後、以降は m_hanyo_m の行）
CREATE TABLE l_hanyo_m (
  m_hanyo_m_upd_seq numeric NOT NULL,
  mst_upd_kbn varchar(1),
  mst_data_stat_kbn varchar(1),
  hanyo_code varchar(64) NOT NULL,
  hanyo_key numeric NOT NULL,
  add_date_time varchar(19),
  upd_date_time varchar(19),
  key1_char varchar(256),
  key2_char varchar(256),
  key3_char varchar(256),
  key1_number numeric NOT NULL DEFAULT 0,
  key2_number numeric NOT NULL DEFAULT 0,
  key3_number numeric NOT NULL DEFAULT 0,
  naiyo1_char varchar(1000),
  naiyo2_char varchar(1000),
  naiyo3_char varchar(1000),
  naiyo4_char varchar(1000),
  naiyo5_char varchar(1000),
  naiyo1_number numeric,
  naiyo2_number numeric,
  naiyo3_number numeric,
  naiyo4_number numeric,
  naiyo5_number numeric,
  naiyo1_float numeric,
  naiyo2_float numeric,
  naiyo3_float numeric,
  naiyo4_float numeric,
  naiyo5_float numeric,
  naiyo1_kbn varchar(10),
  naiyo2_kbn varchar(10),
  naiyo3_kbn varchar(10),
  naiyo4_kbn varchar(10),
  naiyo5_kbn varchar(10),
  PRIMARY KEY (m_hanyo_m_upd_seq)
);
-- 汎用マスタ履歴の連番（Consts.Db.Sequence.M_HANYO_M_UPD_SEQ、SequenceManager と同じ９桁で循環）
CREATE SEQUENCE m_hanyo_m_upd_seq MAXVALUE 999999999 CYCLE;

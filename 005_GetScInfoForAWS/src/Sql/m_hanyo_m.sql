-- 汎用マスタ（m_hanyo_m）: 設定画面のプロキシ認証方式一覧（ASP_PROXY_AUTH_LIST）を読む。
-- 列は Select * の列位置で読まれる（MHanyoMDbManagerBase.ColIndex）ので、この順を変えないこと。
CREATE TABLE m_hanyo_m (
  hanyo_code varchar(50) NOT NULL, hanyo_key numeric(10) NOT NULL,
  add_date_time varchar(14), upd_date_time varchar(14),
  key1_char varchar(100), key2_char varchar(100), key3_char varchar(100),
  key1_number numeric, key2_number numeric, key3_number numeric,
  naiyo1_char varchar(1000), naiyo2_char varchar(1000), naiyo3_char varchar(1000), naiyo4_char varchar(1000), naiyo5_char varchar(1000),
  naiyo1_number numeric, naiyo2_number numeric, naiyo3_number numeric, naiyo4_number numeric, naiyo5_number numeric,
  naiyo1_float numeric, naiyo2_float numeric, naiyo3_float numeric, naiyo4_float numeric, naiyo5_float numeric,
  naiyo1_kbn varchar(10), naiyo2_kbn varchar(10), naiyo3_kbn varchar(10), naiyo4_kbn varchar(10), naiyo5_kbn varchar(10),
  PRIMARY KEY (hanyo_code, hanyo_key));
INSERT INTO m_hanyo_m (hanyo_code, hanyo_key, naiyo1_char, naiyo2_char) VALUES
 ('ASP_PROXY_AUTH_LIST', 0, '0', 'プロキシを使わない'),
 ('ASP_PROXY_AUTH_LIST', 1, '1', 'インターネットオプション設定を利用(既定)'),
 ('ASP_PROXY_AUTH_LIST', 2, '2', 'Windows認証情報を利用'),
 ('ASP_PROXY_AUTH_LIST', 3, '3', 'アプリケーションで保有する認証情報を利用');

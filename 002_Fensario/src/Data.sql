-- Data.mdb: the records of FoFmgsys and the postal codes of ken_all.csv.
CREATE TABLE TBL_管理情報 (
  ＩＤ INTEGER PRIMARY KEY,
  管理番号 TEXT DEFAULT '',
  名称上段 TEXT DEFAULT '',
  名称下段 TEXT DEFAULT '',
  郵便番号親 TEXT DEFAULT '',
  郵便番号子 TEXT DEFAULT '',
  住所 TEXT DEFAULT '',
  番地 TEXT DEFAULT '',
  肩書き TEXT DEFAULT '',
  電話番号 TEXT DEFAULT '',
  ＦＡＸ番号 TEXT DEFAULT '',
  メールアドレス TEXT DEFAULT '',
  ＵＲＬ TEXT DEFAULT '',
  画像 TEXT DEFAULT '',
  備考 TEXT DEFAULT '',
  お知らせ日 INTEGER DEFAULT 0
);
-- The 15 columns of ken_all.csv, in order.
CREATE TABLE TBL_郵便番号 (
  団体コード TEXT,
  旧郵便番号 TEXT,
  郵便番号 TEXT,
  都道府県カナ TEXT,
  市町村区カナ TEXT,
  地区カナ TEXT,
  都道府県 TEXT,
  市町村区 TEXT,
  地区 TEXT,
  フラグ1 INTEGER,
  フラグ2 INTEGER,
  フラグ3 INTEGER,
  フラグ4 INTEGER,
  フラグ5 INTEGER,
  フラグ6 INTEGER
);
CREATE VIEW QER_郵便番号 AS SELECT 郵便番号, 都道府県, 市町村区, 地区 FROM TBL_郵便番号;

-- CfFlKanri_0.mdb の雛形（ビルドが sqlite3 で出力フォルダに作る）。
-- T5削除・T6ドライブ と T4ファイル名.先頭64KB は初回起動時に DelTblCreate が追加する。
CREATE TABLE M管理名 (
  管理ID LONG PRIMARY KEY,
  管理名 TEXT(255) COLLATE NOCASE,
  表示順 LONG );
CREATE TABLE T1識別名 (
  識別ID LONG PRIMARY KEY,
  識別名 TEXT(255) COLLATE NOCASE,
  表示順 LONG,
  登録日時 DATETIME,
  更新日時 DATETIME,
  フォルダ指定 LONGTEXT COLLATE NOCASE,
  管理ID LONG,
  サブフォルダ YESNO,
  隠しフォルダ YESNO );
CREATE TABLE T2パス (
  パスID LONG PRIMARY KEY,
  識別ID LONG,
  フォルダID LONG,
  ファイルID LONG,
  重複無視 YESNO );
CREATE TABLE T3フォルダ (
  フォルダID LONG PRIMARY KEY,
  識別ID LONG,
  ボリュームシリアル番号 TEXT(15) COLLATE NOCASE,
  フォルダ TEXT(255) COLLATE NOCASE );
CREATE TABLE T4ファイル名 (
  ファイルID LONG PRIMARY KEY,
  ファイル名 TEXT(255) COLLATE NOCASE,
  別名 TEXT(255) COLLATE NOCASE,
  サイズ CURRENCY,
  FL更新日時 DATETIME,
  CRC32 TEXT(8),
  MD5 TEXT(32),
  SHA1 TEXT(40) );

-- The program's database (db\C1SimDB.mdb beside the exe). The OleDb stand-in makes the file
-- from this script when it is missing.
CREATE TABLE 緯度経度マスタ (
  ID INTEGER PRIMARY KEY AUTOINCREMENT,
  物件ID INTEGER,
  緯度 DOUBLE,
  経度 DOUBLE,
  GoogleMap公開 BIT,
  名称 TEXT,
  コメント TEXT,
  分類ID INTEGER,
  会員公開 BIT
);
CREATE TABLE T_取扱物件 (物件番号 INTEGER PRIMARY KEY, 編集日 TEXT);
CREATE TABLE T_不要物件 (物件番号 INTEGER PRIMARY KEY, 編集日 TEXT);
-- The property of the README's sample start.
INSERT INTO T_取扱物件 (物件番号) VALUES (1001);

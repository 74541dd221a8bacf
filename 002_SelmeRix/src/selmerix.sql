-- Local database of SelmeRix (selmerix.mdb, SQLite): the build makes it from this file.
CREATE TABLE 打刻 (
  打刻ID INTEGER PRIMARY KEY AUTOINCREMENT,
  打刻従業員ID TEXT,
  打刻従業員pass TEXT,
  打刻種別 INTEGER,
  打刻時 DATETIME,
  アップデートフラグ INTEGER NOT NULL DEFAULT 0
);
CREATE TABLE メール内容 (
  ID INTEGER PRIMARY KEY AUTOINCREMENT,
  flg INTEGER,
  subject TEXT,
  body TEXT
);
CREATE TABLE メール送信 (
  ID INTEGER PRIMARY KEY AUTOINCREMENT,
  メルアド TEXT,
  メール内容ID INTEGER,
  添付 TEXT,
  フラグ INTEGER NOT NULL DEFAULT 0
);
CREATE VIEW Q_メール送信一覧 AS
  SELECT メール送信.ID AS ID, メルアド, 添付, フラグ, subject, body
  FROM メール送信 INNER JOIN メール内容 ON メール送信.メール内容ID = メール内容.ID;
INSERT INTO メール内容 (flg, subject, body) VALUES (10, 'QRコードのお知らせ', 'タイムカード用のQRコードを添付します。出退勤の際にかざしてください。');

-- System.ewj: program settings of EW (TOption options, TWindow window places, TMassege status-bar guides, mst_Nengou eras).
-- Built into the output folder by sqlite3; the start script copies it to GPath when absent.
CREATE TABLE TOption (
  lID INTEGER NOT NULL DEFAULT 0 PRIMARY KEY,
  memString MEMO COLLATE NOCASE
);
-- 1 data folder ('' = the documents folder), 2 program data version, 3 printer ('' = look for the default printer),
-- 5 message when the licence check fails, 6 year-data version, 7 default era.
INSERT INTO TOption VALUES (1, '');
INSERT INTO TOption VALUES (2, '1904');
INSERT INTO TOption VALUES (3, '');
INSERT INTO TOption VALUES (5, 'ライセンスが確認できません。');
INSERT INTO TOption VALUES (6, '320');
INSERT INTO TOption VALUES (7, '令和');

CREATE TABLE TWindow (
  strID VARCHAR(50) COLLATE NOCASE NOT NULL PRIMARY KEY,
  intWindowState SMALLINT DEFAULT 0,
  logLeft INTEGER DEFAULT 0,
  logTop INTEGER DEFAULT 0,
  logWidth INTEGER DEFAULT 0,
  logHeight INTEGER DEFAULT 0
);

CREATE TABLE TMassege (
  strID VARCHAR(50) COLLATE NOCASE NOT NULL,
  strName VARCHAR(50) COLLATE NOCASE NOT NULL,
  strMsg MEMO COLLATE NOCASE,
  PRIMARY KEY (strID, strName)
);
INSERT INTO TMassege VALUES ('frmSubMain', '0', '工事の種類を選んでください。');
INSERT INTO TMassege VALUES ('frmMainmenu', '0', '作業を選んでください。');
INSERT INTO TMassege VALUES ('frmMainmenu', 'btnShokiSettei', '工事の基本情報と測点を入力します。');
INSERT INTO TMassege VALUES ('frmMainmenu', 'btnDoshitsuSentaku', '使用する土質を選びます。');
INSERT INTO TMassege VALUES ('frmMainmenu', 'btnKeisanJyoken', '計算条件を設定します。');
INSERT INTO TMassege VALUES ('frmMainmenu', 'btnKoshuSentaku', '使用する工種を選びます。');
INSERT INTO TMassege VALUES ('frmMainmenu', 'btnEWExit', 'プログラムを終了します。');
INSERT INTO TMassege VALUES ('frmOpenFile', '0', '開くファイルと設計書を選んでください。');

CREATE TABLE mst_Nengou (
  intNengouNum SMALLINT NOT NULL DEFAULT 0 PRIMARY KEY,
  strNengouName VARCHAR(10) COLLATE NOCASE,
  dtmNengouStart DATETIME,
  dtmNengouEnd DATETIME
);
INSERT INTO mst_Nengou VALUES (1, '明治', '1868-10-23 00:00:00', '1912-07-29 00:00:00');
INSERT INTO mst_Nengou VALUES (2, '大正', '1912-07-30 00:00:00', '1926-12-24 00:00:00');
INSERT INTO mst_Nengou VALUES (3, '昭和', '1926-12-25 00:00:00', '1989-01-07 00:00:00');
INSERT INTO mst_Nengou VALUES (4, '平成', '1989-01-08 00:00:00', '2019-04-30 00:00:00');
INSERT INTO mst_Nengou VALUES (5, '令和', '2019-05-01 00:00:00', '9999-12-31 00:00:00');

-- SysConf200.ewj: the older master file that the 土質 and 路線 list reports read (mst_Doshitu, mst_RosenKubun, mst_Rosen).
-- Same tables and rows as in SysConf320.sql. Built by sqlite3; the start script copies it to GPath when absent.
CREATE TABLE mst_Doshitu (
  bytDoshituID BYTE NOT NULL DEFAULT 0 PRIMARY KEY,
  strDoshituName VARCHAR(50) COLLATE NOCASE,
  strDoshituNo VARCHAR(50) COLLATE NOCASE,
  strHenkaL VARCHAR(50) COLLATE NOCASE,
  strHenkaC VARCHAR(50) COLLATE NOCASE,
  strDoshituNameS VARCHAR(50) COLLATE NOCASE,
  bytDkbn BYTE DEFAULT 0,
  bytRyuyoJyun2 BYTE DEFAULT 0,
  bytHyoujiJyun BYTE DEFAULT 0
);
INSERT INTO mst_Doshitu VALUES
 (1, '砂', '01', '1.20', '0.95', '砂', 1, 1, 1),
 (2, '砂質土', '02', '1.25', '0.90', '砂質土', 1, 2, 2),
 (3, '粘性土', '03', '1.30', '0.90', '粘性土', 1, 4, 3),
 (4, '礫質土', '04', '1.20', '0.90', '礫質土', 1, 3, 4),
 (5, '岩塊・玉石混り土', '05', '1.20', '1.00', '岩玉混り', 1, 5, 5),
 (6, '岩塊・玉石（50%以上）', '06', '1.20', '1.00', '岩玉50以上', 1, 6, 6),
 (7, '軟岩Ⅰ', '07', '1.30', '1.15', '軟岩Ⅰ', 2, 7, 7),
 (8, '軟岩Ⅱ', '08', '1.50', '1.20', '軟岩Ⅱ', 2, 8, 8),
 (9, '中硬岩', '09', '1.60', '1.25', '中硬岩', 2, 9, 9),
 (10, '硬岩Ⅰ', '10', '1.65', '1.40', '硬岩Ⅰ', 2, 10, 10);

CREATE TABLE mst_RosenKubun (
  bytRoadKubun BYTE NOT NULL DEFAULT 0 PRIMARY KEY,
  strRoadKubunName VARCHAR(50) COLLATE NOCASE,
  bytHyoujiJyun BYTE DEFAULT 0
);
INSERT INTO mst_RosenKubun VALUES (1, '一般国道', 1), (2, '主要地方道', 2), (3, '一般県道', 3), (4, '市町村道', 4);

CREATE TABLE mst_Rosen (
  bytRoadKubun BYTE NOT NULL DEFAULT 0,
  intRosenNo SMALLINT NOT NULL DEFAULT 0,
  strRosenMei VARCHAR(255) COLLATE NOCASE,
  dtmSelected DATETIME,
  PRIMARY KEY (bytRoadKubun, intRosenNo)
);
INSERT INTO mst_Rosen VALUES
 (1, 101, '国道101号', NULL), (1, 102, '国道102号', NULL),
 (2, 1, '主要地方道1号線', NULL), (3, 10, '県道10号線', NULL), (4, 1, '市道1号線', NULL);

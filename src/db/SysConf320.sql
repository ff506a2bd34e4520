-- SysConf320.ewj: master data of EW (work types, soils, routes, municipalities, 本工事費内訳書 layout, 土積調書 headings).
-- Built into the output folder by sqlite3; the start script copies it to GPath when absent.
-- Names the code does not give are plain placeholders.

-- 工種 master. strS1..strS10 per soil ID: '1' one column per soil, '2' one column for all soils, '0' not used.
-- strCyoshoBunrui, the 土積調書 class ClsKeisan reads: 1-3 cut per soil (summed, × C into 4), 5 fill per soil, 7-11 other
-- cut per soil, 19 and 21-23 fill without a soil (20 is the per-soil shortage, 24 their sum: the demand). Fill from step 8
-- (31, soil 0) and the work types entered by area with one column for all soils are demand, so they take 19, 21-23.
CREATE TABLE mst_Kosyu (
  intKosyuID SMALLINT NOT NULL DEFAULT 0 PRIMARY KEY,
  strSCode VARCHAR(50) COLLATE NOCASE,
  strKosyuName VARCHAR(255) COLLATE NOCASE,
  strKosyuShort1 VARCHAR(50) COLLATE NOCASE,
  strKosyuShort2 VARCHAR(50) COLLATE NOCASE,
  strKosyuShort3 VARCHAR(50) COLLATE NOCASE,
  strTanni VARCHAR(50) COLLATE NOCASE,
  strSeido VARCHAR(50) COLLATE NOCASE,
  strS1 VARCHAR(50) COLLATE NOCASE, strS2 VARCHAR(50) COLLATE NOCASE, strS3 VARCHAR(50) COLLATE NOCASE,
  strS4 VARCHAR(50) COLLATE NOCASE, strS5 VARCHAR(50) COLLATE NOCASE, strS6 VARCHAR(50) COLLATE NOCASE,
  strS7 VARCHAR(50) COLLATE NOCASE, strS8 VARCHAR(50) COLLATE NOCASE, strS9 VARCHAR(50) COLLATE NOCASE,
  strS10 VARCHAR(50) COLLATE NOCASE,
  intSeqNo SMALLINT DEFAULT 0,
  blnHenshinFlg BIT NOT NULL DEFAULT 0,
  strSekisanBunrui VARCHAR(50) COLLATE NOCASE,
  strCyoshoBunrui VARCHAR(50) COLLATE NOCASE,
  memGaiyou MEMO COLLATE NOCASE
);
INSERT INTO mst_Kosyu VALUES
 (30, 'S0030', '切土工', '切土', '', '土質名', 'm3', '1', '1','1','1','1','1','1','1','1','1','1', 10, -1, '', '1', ''),
 (31, 'S0031', '盛土工', '盛土', '', '盛土', 'm3', '1', '2','2','2','2','2','2','2','2','2','2', 20, -1, '', '19', ''),
 (2, 'S0002', '工種2', '工種', '2', '土質名', 'm3', '1', '1','1','1','1','1','1','1','1','1','1', 102, 0, '', '1', ''),
 (3, 'S0003', '工種3', '工種', '3', '土質名', 'm3', '1', '1','1','1','1','1','1','1','1','1','1', 103, 0, '', '2', ''),
 (4, 'S0004', '工種4', '工種', '4', '土質名', 'm3', '1', '1','1','1','1','1','1','1','1','1','1', 104, 0, '', '3', ''),
 (7, 'S0007', '工種7', '工種', '7', '土質名', 'm3', '1', '1','1','1','1','1','1','1','1','1','1', 107, 0, '', '', ''),
 (8, 'S0008', '工種8', '工種', '8', '土質名', 'm3', '1', '1','1','1','1','1','1','1','1','1','1', 108, 0, '', '', ''),
 (9, 'S0009', '大型ブレーカ掘削（Ⅰ）', '大型BR', 'BR障害無', '土質名', 'm3', '1', '0','0','0','0','0','0','1','1','1','1', 109, 0, '', '', ''),
 (283, 'S0283', '工種283', '大型BR', 'BR障害有', '土質名', 'm3', '1', '0','0','0','0','0','0','1','1','1','1', 110, 0, '', '', ''),
 (10, 'S0010', '工種10', '工種', '10', '土質名', 'm3', '1', '1','1','1','1','1','1','1','1','1','1', 111, 0, '', '', ''),
 (12, 'S0012', '工種12', '工種', '12', '土質名', 'm3', '1', '1','1','1','1','1','1','1','1','1','1', 112, 0, '', '', ''),
 (13, 'S0013', '工種13', '工種', '13', '土質名', 'm3', '1', '1','1','1','1','1','1','1','1','1','1', 113, 0, '', '', ''),
 (201, 'S0201', '工種201', '工種', '201', '土質名', 'm3', '1', '1','1','1','1','1','1','1','1','1','1', 114, 0, '', '', ''),
 (202, 'S0202', '工種202', '工種', '202', '土質名', 'm3', '1', '1','1','1','1','1','1','1','1','1','1', 115, 0, '', '', ''),
 (204, 'S0204', '工種204', '工種', '204', '土質名', 'm3', '1', '1','1','1','1','1','1','1','1','1','1', 116, 0, '', '', ''),
 (218, 'S0218', '工種218', '工種', '218', '土質名', 'm3', '1', '1','1','1','1','1','1','1','1','1','1', 117, 0, '', '', ''),
 (219, 'S0219', '工種219', '工種', '219', '土質名', 'm3', '1', '1','1','1','1','1','1','1','1','1','1', 118, 0, '', '', ''),
 (14, 'S0014', '工種14', '工種', '14', '土質名', 'm3', '1', '1','1','1','1','1','1','1','1','1','1', 201, 0, '', '', ''),
 (15, 'S0015', '工種15', '工種', '15', '土質名', 'm3', '1', '1','1','1','1','1','1','1','1','1','1', 202, 0, '', '', ''),
 (16, 'S0016', '工種16', '工種', '16', '土質名', 'm3', '1', '1','1','1','1','1','1','1','1','1','1', 203, 0, '', '', ''),
 (17, 'S0017', '工種17', '工種', '17', '土質名', 'm3', '1', '1','1','1','1','1','1','1','1','1','1', 204, 0, '', '', ''),
 (18, 'S0018', '工種18', '工種', '18', '土質名', 'm3', '1', '1','1','1','1','1','1','1','1','1','1', 205, 0, '', '', ''),
 (206, 'S0206', '工種206', '工種', '206', '土質名', 'm3', '1', '1','1','1','1','1','1','1','1','1','1', 206, 0, '', '', ''),
 (20, 'S0020', '工種20', '工種', '20', '', 'm3', '1', '2','2','2','2','2','2','2','2','2','2', 301, 0, '', '21', ''),
 (21, 'S0021', '工種21', '工種', '21', '', 'm3', '1', '2','2','2','2','2','2','2','2','2','2', 302, 0, '', '22', ''),
 (22, 'S0022', '工種22', '工種', '22', '', 'm3', '1', '2','2','2','2','2','2','2','2','2','2', 303, 0, '', '23', ''),
 (24, 'S0024', '工種24', '工種', '24', '', 'm3', '1', '2','2','2','2','2','2','2','2','2','2', 304, 0, '', '19', ''),
 (25, 'S0025', '工種25', '工種', '25', '', 'm3', '1', '2','2','2','2','2','2','2','2','2','2', 305, 0, '', '19', ''),
 (26, 'S0026', '工種26', '工種', '26', '', 'm3', '1', '2','2','2','2','2','2','2','2','2','2', 306, 0, '', '19', ''),
 (27, 'S0027', '工種27', '工種', '27', '', 'm3', '1', '2','2','2','2','2','2','2','2','2','2', 307, 0, '', '19', ''),
 (37, 'S0037', '盛土部法面整形（締固め有り）', '法面整形', '締固め有', '', 'm2', '1', '2','2','2','2','2','2','2','2','2','2', 401, 0, '', '', ''),
 (38, 'S0038', '盛土部法面整形（締固め無し）', '法面整形', '締固め無', '', 'm2', '1', '2','2','2','2','2','2','2','2','2','2', 402, 0, '', '', ''),
 (284, 'S0284', '工種284', '工種', '284', '', 'm3', '1', '2','2','2','2','2','2','2','2','2','2', 501, 0, '', '', ''),
 (285, 'S0285', '工種285', '工種', '285', '', 'm3', '1', '2','2','2','2','2','2','2','2','2','2', 502, 0, '', '', ''),
 (286, 'S0286', '工種286', '工種', '286', '', 'm3', '1', '2','2','2','2','2','2','2','2','2','2', 503, 0, '', '', ''),
 (287, 'S0287', '工種287', '工種', '287', '', 'm3', '1', '2','2','2','2','2','2','2','2','2','2', 504, 0, '', '', '');

-- 土質 master: 1-6 普通土 (bytDkbn 1), 7-10 岩 (bytDkbn 2).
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

CREATE TABLE mst_CityKubun (
  bytCityKubun BYTE NOT NULL DEFAULT 0 PRIMARY KEY,
  strCityKubunName VARCHAR(50) COLLATE NOCASE,
  bytHyoujiJyun BYTE DEFAULT 0
);
INSERT INTO mst_CityKubun VALUES (1, '市', 1), (2, '町', 2), (3, '村', 3);

CREATE TABLE mst_City (
  bytCityKubun BYTE NOT NULL DEFAULT 0,
  intCityID SMALLINT NOT NULL DEFAULT 0,
  strCityName VARCHAR(255) COLLATE NOCASE,
  strTel VARCHAR(50) COLLATE NOCASE,
  strYubin VARCHAR(50) COLLATE NOCASE,
  strAddr VARCHAR(255) COLLATE NOCASE,
  dtmSelected DATETIME,
  PRIMARY KEY (bytCityKubun, intCityID)
);
INSERT INTO mst_City VALUES
 (1, 1, 'さんぷる市', '', '', '', NULL), (1, 2, 'みほん市', '', '', '', NULL),
 (2, 1, 'さんぷる町', '', '', '', NULL), (3, 1, 'さんぷる村', '', '', '', NULL);

-- 本工事費内訳書 layout, printed in SEQ order. SansyutuID: 0 heading (CODE 'Y2E010G00' adds the 不足土 rows),
-- 1-5 and 8 dat_DosekiCyosyo codes in strCyosyoBunrui (an SQL list), 6 dat_Risseki of intKosyuID, 7 dat_Tenatu line
-- number in strCyosyoBunrui, 99 the other work types. intDoshituBunrui: 1 soils 9-10, 2 soils 7-8, 3 below 7, 4 above 6.
-- The classes the calculation writes: 25-30 cut used on the spot, 39/40 BD/DT reuse along a link, 41 残土 (C line).
CREATE TABLE mst_Honkouji (
  SEQ INTEGER NOT NULL DEFAULT 0 PRIMARY KEY,
  SansyutuID SMALLINT DEFAULT 0,
  CODE VARCHAR(50) COLLATE NOCASE,
  l1 VARCHAR(50) COLLATE NOCASE,
  l2 VARCHAR(50) COLLATE NOCASE,
  l3 VARCHAR(50) COLLATE NOCASE,
  l4 VARCHAR(50) COLLATE NOCASE,
  strSCode VARCHAR(50) COLLATE NOCASE,
  strKosyuName VARCHAR(255) COLLATE NOCASE,
  strKosyuHojyo VARCHAR(255) COLLATE NOCASE,
  intKosyuID SMALLINT DEFAULT 0,
  intDoshituBunrui SMALLINT,
  strTani VARCHAR(50) COLLATE NOCASE,
  strCyosyoBunrui VARCHAR(255) COLLATE NOCASE,
  strCyosyoBunrui2 VARCHAR(255) COLLATE NOCASE
);
INSERT INTO mst_Honkouji VALUES
 (10, 0, 'Y1000', '道路改良', '', '', '', '', '', '', 0, NULL, '', '', ''),
 (20, 0, 'Y2E000', '道路改良', '道路土工', '', '', '', '', '', 0, NULL, '', '', ''),
 (30, 6, 'Y2E010', '', '', '掘削工', '', 'S0030', '切土工', '', 30, NULL, 'm3', '', ''),
 (40, 6, 'Y2E011', '', '', '', '軟岩', 'S0030', '切土工', '軟岩', 30, 2, 'm3', '', ''),
 (50, 1, 'Y2E020', '', '', '盛土工', '', 'S0031', '盛土工', '', 0, 3, 'm3', '''25'',''26'',''27'',''28'',''29'',''30'',''39'',''40''', ''),
 (60, 8, 'Y2E030', '', '', '残土処理工', '', 'S0032', '残土処理', '', 0, NULL, 'm3', '''41''', ''),
 (70, 7, 'Y2E040', '', '', '転圧', '', 'S0033', '路体転圧', '', 0, NULL, 'm3', '2', ''),
 (80, 0, 'Y2E010G00', '', '', '不足土', '', '', '', '', 0, NULL, '', '', ''),
 (94, 6, 'Y2E050', '', '', '法面整形工', '', 'S0038', '盛土部法面整形（締固め無し）', 'ＢＨ削取', 38, NULL, 'm2', '', ''),
 (95, 6, 'Y2E051', '', '', '法面整形工', '', 'S0037', '盛土部法面整形（締固め有り）', 'ＢＨ築立', 37, NULL, 'm2', '', ''),
 (99, 99, 'Y9000', '共通', '', '', '', '', '', '', 0, NULL, '', '', '');

-- 土積調書 headings, one column group per strCyosyoBunrui code (ORDER BY CInt). bytDoshituBunrui: 0 one column,
-- 1 普通土 soils, 2 岩 soils, 3 all soils; bytkbn1/bytkbn2 join neighbours under a TCyosyoHeader1/2 heading (0 = none).
CREATE TABLE TCyosyoHeader (
  strCyosyoBunrui VARCHAR(50) COLLATE NOCASE NOT NULL PRIMARY KEY,
  blnLine2 BIT NOT NULL DEFAULT 0,
  blnLine3 BIT NOT NULL DEFAULT 0,
  strH1 VARCHAR(50) COLLATE NOCASE,
  strH2 VARCHAR(50) COLLATE NOCASE,
  strH3 VARCHAR(50) COLLATE NOCASE,
  strH4 VARCHAR(50) COLLATE NOCASE,
  bytDoshituBunrui BYTE DEFAULT 0,
  bytdsu BYTE DEFAULT 0,
  bytkbn1 BYTE DEFAULT 0,
  bytkbn2 BYTE DEFAULT 0
);
INSERT INTO TCyosyoHeader VALUES
 ('1', -1, -1, '', '地山', '切土', '', 3, 0, 1, 0),
 ('4', -1, -1, '', '換算', '切土', '', 3, 0, 1, 0),
 ('5', -1, -1, '盛土量', '土質別', '締固め後', '', 3, 0, 0, 0),
 ('6', -1, -1, '発生土量', '', '', '', 3, 0, 0, 0),
 ('19', -1, -1, '', '盛土', '', 'm3', 0, 0, 3, 0),
 ('20', -1, -1, '', '土質別不足', '', 'm3', 0, 0, 3, 0),
 ('21', -1, -1, '', '工種20', '', 'm3', 0, 0, 3, 0),
 ('22', -1, -1, '', '工種21', '', 'm3', 0, 0, 3, 0),
 ('23', -1, -1, '', '工種22', '', 'm3', 0, 0, 3, 0),
 ('24', -1, -1, '', '計', '', 'm3', 0, 0, 3, 0),
 ('25', -1, -1, '採用土量', '', '', '', 3, 0, 0, 0),
 ('37', -1, -1, '差引土量', '', '', 'm3', 0, 0, 0, 0),
 ('38', -1, -1, '累加土量', '', '', 'm3', 0, 0, 0, 0),
 ('39', -1, -1, '', 'BD流用', '', '', 3, 0, 2, 0),
 ('40', -1, -1, '', 'DT流用', '', '', 3, 0, 2, 0),
 ('41', -1, -1, '', '残土', '', '', 3, 0, 2, 0);
CREATE TABLE TCyosyoHeader1 (
  bytKbn1 BYTE NOT NULL DEFAULT 0 PRIMARY KEY,
  strH1 VARCHAR(50) COLLATE NOCASE
);
INSERT INTO TCyosyoHeader1 VALUES (1, '切土量'), (2, '土量配分'), (3, '所要土量');
CREATE TABLE TCyosyoHeader2 (
  bytKbn2 BYTE NOT NULL DEFAULT 0 PRIMARY KEY,
  strH2 VARCHAR(50) COLLATE NOCASE
);
INSERT INTO TCyosyoHeader2 VALUES (1, '土質別');

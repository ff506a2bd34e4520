-- River.ewj: template of a river (河川) design file; copied over Tmp.ewj for a new or opened file, saved as .ewb.
-- Same tables as Road.sql, all empty except dat_SysInfo (data versions); dat_RyuyoJyun stays empty here.
-- Stage tables begin with bytSekkeijyotai and keep this column order (the stage copy goes by position).
CREATE TABLE dat_Init (
  intDataMode SMALLINT DEFAULT 0,
  bytRoadSyubetu BYTE DEFAULT 0,
  strRoadSyubetu VARCHAR(255) COLLATE NOCASE,
  intRosenNo SMALLINT,
  strRosen VARCHAR(255) COLLATE NOCASE,
  strGenba VARCHAR(255) COLLATE NOCASE,
  strKoku VARCHAR(255) COLLATE NOCASE,
  intSokuKeisiki SMALLINT DEFAULT 0,
  lngSokutenBeg INTEGER DEFAULT 0,
  lngSokutenEnd INTEGER DEFAULT 0,
  sngHyojyunTankyo SINGLE DEFAULT 0,
  sngKyorihyouBeg SINGLE DEFAULT 0,
  sngKyorihyouEnd SINGLE DEFAULT 0,
  intSekkeiSyubetu SMALLINT DEFAULT 0,
  txtGengoKohji VARCHAR(50) COLLATE NOCASE,
  intNendoKohji SMALLINT DEFAULT 0,
  txtGengo0 VARCHAR(50) COLLATE NOCASE, txtGengo1 VARCHAR(50) COLLATE NOCASE,
  txtGengo2 VARCHAR(50) COLLATE NOCASE, txtGengo3 VARCHAR(50) COLLATE NOCASE,
  txtDate0 VARCHAR(50) COLLATE NOCASE, txtDate1 VARCHAR(50) COLLATE NOCASE,
  txtDate2 VARCHAR(50) COLLATE NOCASE, txtDate3 VARCHAR(50) COLLATE NOCASE,
  bytSekkeisyo1 BYTE DEFAULT 0, bytSekkeisyo2 BYTE DEFAULT 0, bytSekkeisyo3 BYTE DEFAULT 0, bytSekkeisyo4 BYTE DEFAULT 0,
  dtmKoujiNendo DATETIME,
  dtmSakuseiNendo DATETIME, dtmSakuseiNendo2 DATETIME, dtmSakuseiNendo3 DATETIME, dtmSakuseiNendo4 DATETIME
);

-- lID 1 program data version (TOption 2), 2 year-data version (TOption 6), 3 user ID.
CREATE TABLE dat_SysInfo (
  lID INTEGER NOT NULL DEFAULT 0 PRIMARY KEY,
  mValue MEMO COLLATE NOCASE,
  mMemo MEMO COLLATE NOCASE
);
INSERT INTO dat_SysInfo VALUES (1, '1904', ''), (2, '320', '');

CREATE TABLE dat_MenuState (
  intSekkeisyoMode SMALLINT DEFAULT 0,
  intMenuID SMALLINT DEFAULT 0,
  intEnable SMALLINT DEFAULT 0,
  intProcess SMALLINT DEFAULT 0
);

CREATE TABLE dat_KeisanJyoken (
  bytSekkeijyotai BYTE DEFAULT 0,
  bytYuusen BYTE DEFAULT 0,
  blnDosekiKeisan BIT NOT NULL DEFAULT 0,
  blnShikigaiMorido BIT NOT NULL DEFAULT 0,
  blnKiridoMorido BIT NOT NULL DEFAULT 0,
  blnHenshin BIT NOT NULL DEFAULT 0,
  intBDmax SMALLINT DEFAULT 0,
  intBDave SMALLINT DEFAULT 0,
  strZandoBasyo1 VARCHAR(255) COLLATE NOCASE, strZandoKyori1 VARCHAR(50) COLLATE NOCASE, strZandoMemo1 VARCHAR(255) COLLATE NOCASE,
  strZandoBasyo2 VARCHAR(255) COLLATE NOCASE, strZandoKyori2 VARCHAR(50) COLLATE NOCASE, strZandoMemo2 VARCHAR(255) COLLATE NOCASE,
  blnFusokudo BIT NOT NULL DEFAULT 0,
  strFusokudoKyori VARCHAR(50) COLLATE NOCASE,
  strFusokudoMemo VARCHAR(255) COLLATE NOCASE,
  bytKussakuBH BYTE DEFAULT 0,
  bytKussakuBD BYTE DEFAULT 0,
  bytKeisankukan BYTE DEFAULT 0,
  strStartSokutenmei VARCHAR(50) COLLATE NOCASE,
  strEndSokutenmei VARCHAR(50) COLLATE NOCASE,
  lngStartJyunban INTEGER DEFAULT 0,
  lngEndJyunban INTEGER DEFAULT 0
);

CREATE TABLE dat_Doshitu (
  bytSekkeijyotai BYTE DEFAULT 0,
  bytDkbn BYTE DEFAULT 0,
  bytDoshituJyun BYTE DEFAULT 0,
  bytDoshituID BYTE DEFAULT 0,
  strDoshituName VARCHAR(50) COLLATE NOCASE,
  strDoshituNameS VARCHAR(50) COLLATE NOCASE,
  strHenkaL VARCHAR(50) COLLATE NOCASE,
  strHenkaC VARCHAR(50) COLLATE NOCASE,
  blnMoridoJyoken1 BIT NOT NULL DEFAULT 0,
  bytRyuyoJyun1 BYTE DEFAULT 0,
  bytRyuyoJyun2 BYTE DEFAULT 0,
  bytRyuyoJyun3 BYTE DEFAULT 0
);

-- strS1..strS7 are ordinals 10..16 (one per selected soil, in dat_Doshitu order).
CREATE TABLE dat_Kosyu (
  bytSekkeijyotai BYTE DEFAULT 0,
  intKosyuJyun SMALLINT DEFAULT 0,
  intKosyuID SMALLINT DEFAULT 0,
  strSCode VARCHAR(50) COLLATE NOCASE,
  strKosyuName VARCHAR(255) COLLATE NOCASE,
  strKosyuShort1 VARCHAR(50) COLLATE NOCASE,
  strKosyuShort2 VARCHAR(50) COLLATE NOCASE,
  strKosyuShort3 VARCHAR(50) COLLATE NOCASE,
  strTanni VARCHAR(50) COLLATE NOCASE,
  strSeido VARCHAR(50) COLLATE NOCASE,
  strS1 VARCHAR(50) COLLATE NOCASE, strS2 VARCHAR(50) COLLATE NOCASE, strS3 VARCHAR(50) COLLATE NOCASE,
  strS4 VARCHAR(50) COLLATE NOCASE, strS5 VARCHAR(50) COLLATE NOCASE, strS6 VARCHAR(50) COLLATE NOCASE,
  strS7 VARCHAR(50) COLLATE NOCASE,
  intSeqNo SMALLINT DEFAULT 0,
  blnHenshinFlg BIT NOT NULL DEFAULT 0,
  strSekisanBunrui VARCHAR(50) COLLATE NOCASE,
  strCyoshoBunrui VARCHAR(50) COLLATE NOCASE
);

CREATE TABLE dat_Sokuten (
  bytSekkeijyotai BYTE DEFAULT 0,
  lngJyunban INTEGER DEFAULT 0,
  strSokutenmei VARCHAR(50) COLLATE NOCASE,
  strTankyo VARCHAR(50) COLLATE NOCASE,
  intHankei SMALLINT DEFAULT 0,
  strKosyumei VARCHAR(255) COLLATE NOCASE
);

CREATE TABLE dat_Danmenseki (
  bytSekkeijyotai BYTE DEFAULT 0,
  lngJyunban INTEGER DEFAULT 0,
  intKosyuID SMALLINT DEFAULT 0,
  intDoshituID SMALLINT DEFAULT 0,
  strDanmenseki VARCHAR(50) COLLATE NOCASE,
  strMaeData VARCHAR(50) COLLATE NOCASE
);

CREATE TABLE dat_Henshin (
  bytSekkeijyotai BYTE DEFAULT 0,
  lngJyunban INTEGER DEFAULT 0,
  intKosyuID SMALLINT DEFAULT 0,
  intDoshituID SMALLINT DEFAULT 0,
  strHenshin VARCHAR(50) COLLATE NOCASE,
  sngHTankyo SINGLE DEFAULT 0,
  strMaeData VARCHAR(50) COLLATE NOCASE
);

CREATE TABLE dat_MoridoRyo (
  bytSekkeijyotai BYTE DEFAULT 0,
  lngJyunban INTEGER DEFAULT 0,
  strMorido VARCHAR(50) COLLATE NOCASE,
  strRotai1 VARCHAR(50) COLLATE NOCASE, strRotai2 VARCHAR(50) COLLATE NOCASE,
  strRotai3 VARCHAR(50) COLLATE NOCASE, strRotai4 VARCHAR(50) COLLATE NOCASE,
  strRotoko1 VARCHAR(50) COLLATE NOCASE, strRotoko2 VARCHAR(50) COLLATE NOCASE,
  strRotoko3 VARCHAR(50) COLLATE NOCASE, strRotoko4 VARCHAR(50) COLLATE NOCASE,
  strTotal VARCHAR(50) COLLATE NOCASE,
  strMaeMorido VARCHAR(50) COLLATE NOCASE,
  strMaeRotai1 VARCHAR(50) COLLATE NOCASE, strMaeRotai2 VARCHAR(50) COLLATE NOCASE,
  strMaeRotai3 VARCHAR(50) COLLATE NOCASE, strMaeRotai4 VARCHAR(50) COLLATE NOCASE,
  strMaeRotoko1 VARCHAR(50) COLLATE NOCASE, strMaeRotoko2 VARCHAR(50) COLLATE NOCASE,
  strMaeRotoko3 VARCHAR(50) COLLATE NOCASE, strMaeRotoko4 VARCHAR(50) COLLATE NOCASE,
  strMaeTotal VARCHAR(50) COLLATE NOCASE
);

CREATE TABLE dat_Risseki (
  bytSekkeijyotai BYTE DEFAULT 0,
  lngJyunban INTEGER DEFAULT 0,
  bytDoshituID BYTE DEFAULT 0,
  intKosyuID SMALLINT DEFAULT 0,
  strCyoshoBunrui VARCHAR(50) COLLATE NOCASE,
  sngAvgDanmenseki SINGLE DEFAULT 0,
  sngRisseki SINGLE DEFAULT 0
);

CREATE TABLE dat_DosekiCyosyo (
  bytSekkeijyotai BYTE DEFAULT 0,
  strCyoshoBunrui VARCHAR(50) COLLATE NOCASE,
  lngJyunban INTEGER DEFAULT 0,
  bytDoshituID BYTE DEFAULT 0,
  sglDoryo SINGLE DEFAULT 0
);

CREATE TABLE dat_JyudanRyuyo (
  bytSekkeijyotai BYTE DEFAULT 0,
  lngJyunban INTEGER DEFAULT 0,
  strSokutenmei VARCHAR(50) COLLATE NOCASE,
  bytSokutenKubun BYTE DEFAULT 0,
  sngRuikakyori SINGLE DEFAULT 0,
  sngRuikaDoryo SINGLE DEFAULT 0,
  lngZhyouX INTEGER DEFAULT 0,
  lngZhyouY INTEGER DEFAULT 0,
  intRyuyoNo1 SMALLINT DEFAULT 0,
  intRyuyoNo2 SMALLINT DEFAULT 0,
  bytRyuyoHou BYTE DEFAULT 0,
  sngKoutenKyori SINGLE DEFAULT 0,
  sngRyuAvgKyori SINGLE DEFAULT 0,
  strBDZ VARCHAR(50) COLLATE NOCASE,
  bytPush1 BYTE DEFAULT 0,
  bytPush2 BYTE DEFAULT 0,
  bytFlgCyoten BYTE DEFAULT 0
);

-- Ordinals 4..10 are sngDoryo11..sngDoryo23 (summed by position).
CREATE TABLE dat_RyuyoKankeiItiran (
  bytSekkeijyotai BYTE DEFAULT 0,
  bytRyuyoKubun BYTE DEFAULT 0,
  bytRyuyoBango BYTE DEFAULT 0,
  sngUnpanKyori SINGLE DEFAULT 0,
  sngDoryo11 SINGLE DEFAULT 0, sngDoryo12 SINGLE DEFAULT 0, sngDoryo13 SINGLE DEFAULT 0, sngDoryo14 SINGLE DEFAULT 0,
  sngDoryo21 SINGLE DEFAULT 0, sngDoryo22 SINGLE DEFAULT 0, sngDoryo23 SINGLE DEFAULT 0
);

CREATE TABLE dat_Tenatu (
  bytSekkeijyotai BYTE DEFAULT 0,
  bytlineNo BYTE DEFAULT 0,
  sngDoryo11 SINGLE DEFAULT 0, sngDoryo12 SINGLE DEFAULT 0, sngDoryo13 SINGLE DEFAULT 0, sngDoryo14 SINGLE DEFAULT 0,
  sngDoryo21 SINGLE DEFAULT 0, sngDoryo22 SINGLE DEFAULT 0, sngDoryo23 SINGLE DEFAULT 0,
  sngSumDoryo SINGLE DEFAULT 0
);

CREATE TABLE dat_RyuyoJyun (
  bytSekkeijyotai BYTE DEFAULT 0,
  bytDoshituID BYTE DEFAULT 0,
  bytRyuyoJyun BYTE DEFAULT 0
);

CREATE TABLE dat_MPrn (
  bytSekkeijyotai BYTE NOT NULL DEFAULT 0 PRIMARY KEY,
  lngStartJyunban INTEGER DEFAULT 0,
  lngEndJyunban INTEGER DEFAULT 0,
  strStartSokutenmei VARCHAR(50) COLLATE NOCASE,
  strEndSokutenmei VARCHAR(50) COLLATE NOCASE,
  lngYOKO2 INTEGER,
  intPage SMALLINT DEFAULT 0,
  lngStartJyunbanPRO INTEGER DEFAULT 0,
  lngEndJyunbanPRO INTEGER DEFAULT 0,
  strStartSokutenmeiPRO VARCHAR(50) COLLATE NOCASE,
  strEndSokutenmeiPRO VARCHAR(50) COLLATE NOCASE
);

CREATE TABLE dat_KiridoDokouTotal (
  intPlanMode SMALLINT DEFAULT 0,
  intDoshituID SMALLINT DEFAULT 0,
  sngHenkaC SINGLE DEFAULT 0,
  dblDoryou DOUBLE DEFAULT 0
);

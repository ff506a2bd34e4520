-- さんぷる.ewb: the river sample, a River.ewj as the program saves it after 1 初期設定 of a new file
-- (令和6, 一級河川 さんぷる川, さんぷる市, 第1工区, 距離標 000K 000.00 to 000K 100.00 at 25 m; step 1 済, step 2 open).
.read db/River.sql
INSERT INTO dat_Init VALUES (1, NULL, '一級河川', NULL, 'さんぷる川', 'さんぷる市', '第1工区', 1, 0, 0, 25, 0, 100, 1, '令和', 6,
  '', NULL, NULL, NULL, '  年  月  日', NULL, NULL, NULL, 1, 0, 0, 0, NULL, NULL, NULL, NULL, NULL);
INSERT INTO dat_MenuState VALUES (0, 21, 1, 3), (0, 25, 0, 0), (0, 22, 1, 2);
INSERT INTO dat_Sokuten VALUES (0, 1, '000K 000.00', '000.00', 0, NULL), (0, 2, '000K 025.00', '025.00', 0, NULL),
  (0, 3, '000K 050.00', '025.00', 0, NULL), (0, 4, '000K 075.00', '025.00', 0, NULL), (0, 5, '000K 100.00', '025.00', 0, NULL);

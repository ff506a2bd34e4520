-- さんぷる.ewa: the road sample, a Road.ewj as the program saves it after 1 初期設定 of a new file
-- (令和6, 一般国道 国道101号, さんぷる市, 第1工区, No.0 to No.10 at 20 m; step 1 済, step 2 open).
.read db/Road.sql
INSERT INTO dat_Init VALUES (0, 1, '一般国道', 101, '国道101号', 'さんぷる市', '第1工区', 0, 0, 10, 20, NULL, NULL, 1, '令和', 6,
  '', NULL, NULL, NULL, '  年  月  日', NULL, NULL, NULL, 1, 0, 0, 0, NULL, NULL, NULL, NULL, NULL);
INSERT INTO dat_MenuState VALUES (0, 1, 1, 3), (0, 9, 0, 0), (0, 10, 0, 0), (0, 2, 1, 2);
INSERT INTO dat_Sokuten VALUES (0, 1, 'No.0', '0.00', 0, NULL), (0, 2, 'No.1', '20.00', 0, NULL), (0, 3, 'No.2', '20.00', 0, NULL),
  (0, 4, 'No.3', '20.00', 0, NULL), (0, 5, 'No.4', '20.00', 0, NULL), (0, 6, 'No.5', '20.00', 0, NULL), (0, 7, 'No.6', '20.00', 0, NULL),
  (0, 8, 'No.7', '20.00', 0, NULL), (0, 9, 'No.8', '20.00', 0, NULL), (0, 10, 'No.9', '20.00', 0, NULL), (0, 11, 'No.10', '20.00', 0, NULL);

-- River.ewj: template of a river (河川) design file; copied over Tmp.ewj for a new or opened file, saved as .ewb.
-- The same tables and rows as Road.sql, except that dat_RyuyoJyun stays empty here.
.read db/Road.sql
DELETE FROM dat_RyuyoJyun;

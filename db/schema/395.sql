-- Part 395 (CLEXXFILT, with 036 CLDXXFILT): the fields of campi that CaricaCampiTabelle reads and
-- the filter grid shows (size, grid variant, required, key, custom). The saved filters are regprop rows.
CREATE TABLE IF NOT EXISTS campi (cb_nomtab varchar(255));
ALTER TABLE campi ADD COLUMN IF NOT EXISTS cb_nomcampo varchar(50);
ALTER TABLE campi ADD COLUMN IF NOT EXISTS cb_descampo varchar(50);
ALTER TABLE campi ADD COLUMN IF NOT EXISTS cb_tipocampo integer;
ALTER TABLE campi ADD COLUMN IF NOT EXISTS cb_ordinalposition integer;
ALTER TABLE campi ADD COLUMN IF NOT EXISTS cb_size integer;
ALTER TABLE campi ADD COLUMN IF NOT EXISTS cb_desgrid varchar(1);
ALTER TABLE campi ADD COLUMN IF NOT EXISTS cb_required integer;
ALTER TABLE campi ADD COLUMN IF NOT EXISTS cb_pk varchar(1);
ALTER TABLE campi ADD COLUMN IF NOT EXISTS cb_pers varchar(1);
CREATE TABLE IF NOT EXISTS tabelle (cb_nomtab varchar(255));
ALTER TABLE tabelle ADD COLUMN IF NOT EXISTS cb_destab varchar(255);
-- cb_tipocampo is a column of campi: on tabelle (036.sql) it made CaricaCampiTabelle's
-- "cb_tipocampo <> 11" ambiguous.
ALTER TABLE tabelle DROP COLUMN IF EXISTS cb_tipocampo;

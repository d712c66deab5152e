-- Part 036 (CLDXXFILT): the tables and columns that its SQL reads and writes. Types from the code;
-- shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS campi (cb_nomtab varchar(255));
ALTER TABLE campi ADD COLUMN IF NOT EXISTS cb_ordinalposition integer;
ALTER TABLE campi ADD COLUMN IF NOT EXISTS cb_tipocampo integer;

CREATE TABLE IF NOT EXISTS tabaext (codditt varchar(12));
ALTER TABLE tabaext ADD COLUMN IF NOT EXISTS tb_tipork varchar(255);

CREATE TABLE IF NOT EXISTS tabelle (cb_destab varchar(255));
ALTER TABLE tabelle ADD COLUMN IF NOT EXISTS cb_nomtab varchar(255);
ALTER TABLE tabelle ADD COLUMN IF NOT EXISTS cb_tipocampo integer;

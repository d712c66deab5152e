-- Part 115 (CLD__SPAR): the tables and columns that its SQL reads and writes, in their plainest form.
-- Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS parstag (pz_codform varchar(255));
ALTER TABLE parstag ADD COLUMN IF NOT EXISTS pz_codform varchar(255);
ALTER TABLE parstag ADD COLUMN IF NOT EXISTS pz_titstam varchar(255);

CREATE TABLE IF NOT EXISTS parstagacc (pza_codform varchar(255));
ALTER TABLE parstagacc ADD COLUMN IF NOT EXISTS pza_codform varchar(255);
ALTER TABLE parstagacc ADD COLUMN IF NOT EXISTS pza_nome varchar(255);
ALTER TABLE parstagacc ADD COLUMN IF NOT EXISTS pza_ruolo varchar(255);

CREATE TABLE IF NOT EXISTS regprop (rp_liv1 varchar(255), rp_liv2 varchar(255), rp_liv3 varchar(255), rp_idut varchar(50), rp_nomprop varchar(255), PRIMARY KEY (rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_nomprop));
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_idut varchar(50);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_liv1 varchar(255);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_liv2 varchar(255);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_nomprop varchar(255);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_valprop text;

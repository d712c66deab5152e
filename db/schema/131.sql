-- Part 131 (CLDVEBOTR): the tables and columns that its SQL reads and writes, in their plainest form.
-- Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS regdir (codditt varchar(12), rd_liv1 varchar(50), rd_liv2 varchar(50), rd_liv3 varchar(50), rd_idut varchar(20), rd_nomprop varchar(100), PRIMARY KEY (codditt, rd_liv1, rd_liv2, rd_liv3, rd_idut, rd_nomprop));
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS rd_dipaz varchar(1);
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS rd_liv1 varchar(50);

CREATE TABLE IF NOT EXISTS regprop (rp_liv1 varchar(255), rp_liv2 varchar(255), rp_liv3 varchar(255), rp_idut varchar(50), rp_nomprop varchar(255), PRIMARY KEY (rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_nomprop));
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_liv2 varchar(255);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_liv3 varchar(255);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_nomprop varchar(255);

CREATE TABLE IF NOT EXISTS valprop (vp_descrval varchar(255));
ALTER TABLE valprop ADD COLUMN IF NOT EXISTS vp_descrval varchar(255);
ALTER TABLE valprop ADD COLUMN IF NOT EXISTS vp_liv1 varchar(255);
ALTER TABLE valprop ADD COLUMN IF NOT EXISTS vp_liv2 varchar(255);
ALTER TABLE valprop ADD COLUMN IF NOT EXISTS vp_liv3 varchar(255);
ALTER TABLE valprop ADD COLUMN IF NOT EXISTS vp_nomprop varchar(255);
ALTER TABLE valprop ADD COLUMN IF NOT EXISTS vp_valore numeric(18,6);

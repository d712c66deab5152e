-- Part 264: the tables and columns that its SQL reads and writes, in their plainest form.
-- CLDRGCORE: report names of the programs (regprop), update number of a store (reoffline), imported settings (regprop, regdir).

CREATE TABLE IF NOT EXISTS regprop (rp_liv1 varchar(50), rp_liv2 varchar(50), rp_liv3 varchar(50), rp_idut varchar(20), rp_nomprop varchar(100), PRIMARY KEY (rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_nomprop));
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_liv1 varchar(50);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_liv2 varchar(50);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_liv3 varchar(50);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_idut varchar(20);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_nomprop varchar(100);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_valprop text;

CREATE TABLE IF NOT EXISTS regdir (codditt varchar(12), rd_liv1 varchar(50), rd_liv2 varchar(50), rd_liv3 varchar(50), rd_idut varchar(20), rd_nomprop varchar(100), PRIMARY KEY (codditt, rd_liv1, rd_liv2, rd_liv3, rd_idut, rd_nomprop));
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS rd_liv1 varchar(50);
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS rd_liv2 varchar(50);
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS rd_liv3 varchar(50);
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS rd_idut varchar(20);
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS rd_nomprop varchar(100);
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS rd_valprop text;

CREATE TABLE IF NOT EXISTS reoffline (codditt varchar(12), ro_tipoinst varchar(1), PRIMARY KEY (codditt, ro_tipoinst));
ALTER TABLE reoffline ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE reoffline ADD COLUMN IF NOT EXISTS ro_codstab integer;
ALTER TABLE reoffline ADD COLUMN IF NOT EXISTS ro_ultagg timestamp;
ALTER TABLE reoffline ADD COLUMN IF NOT EXISTS ro_numagg1 varchar(1);
ALTER TABLE reoffline ADD COLUMN IF NOT EXISTS ro_numagg2 varchar(1);
ALTER TABLE reoffline ADD COLUMN IF NOT EXISTS ro_numagg3 varchar(1);
ALTER TABLE reoffline ADD COLUMN IF NOT EXISTS ro_numagg4 varchar(1);

-- Part 079 (CLDMGHLUB): the tables and columns that its SQL reads and writes. Types from the code;
-- shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS keyprb (codditt varchar(12), km_tipork varchar(255), km_anno integer, km_serie varchar(255), km_numdoc integer, km_riga integer, PRIMARY KEY (codditt, km_tipork, km_anno, km_serie, km_numdoc, km_riga));
ALTER TABLE keyprb ADD COLUMN IF NOT EXISTS km_anno integer;
ALTER TABLE keyprb ADD COLUMN IF NOT EXISTS km_carscar numeric(18,6);
ALTER TABLE keyprb ADD COLUMN IF NOT EXISTS km_codart varchar(255);
ALTER TABLE keyprb ADD COLUMN IF NOT EXISTS km_fase numeric(18,6);
ALTER TABLE keyprb ADD COLUMN IF NOT EXISTS km_magaz integer;
ALTER TABLE keyprb ADD COLUMN IF NOT EXISTS km_numdoc integer;
ALTER TABLE keyprb ADD COLUMN IF NOT EXISTS km_riga integer;
ALTER TABLE keyprb ADD COLUMN IF NOT EXISTS km_serie varchar(255);
ALTER TABLE keyprb ADD COLUMN IF NOT EXISTS km_tipork varchar(255);
ALTER TABLE keyprb ADD COLUMN IF NOT EXISTS km_ubicaz varchar(255);

CREATE TABLE IF NOT EXISTS lotcdef (codditt varchar(12));
ALTER TABLE lotcdef ADD COLUMN IF NOT EXISTS instid integer;
ALTER TABLE lotcdef ADD COLUMN IF NOT EXISTS ld_codart varchar(255);
ALTER TABLE lotcdef ADD COLUMN IF NOT EXISTS ld_fase numeric(18,6);
ALTER TABLE lotcdef ADD COLUMN IF NOT EXISTS ld_magaz integer;
ALTER TABLE lotcdef ADD COLUMN IF NOT EXISTS ld_quant numeric(18,6);
ALTER TABLE lotcdef ADD COLUMN IF NOT EXISTS ld_ubicaz varchar(50);

CREATE TABLE IF NOT EXISTS movprb (codditt varchar(12), mm_tipork varchar(255), mm_anno integer, mm_serie varchar(255), mm_numdoc integer, mm_riga integer, PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga));
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_nprquaeva numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_quant numeric(18,6);

CREATE TABLE IF NOT EXISTS tabanaz (codditt varchar(12), PRIMARY KEY (codditt));
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtulap timestamp;

CREATE TABLE IF NOT EXISTS ttstlocs (codditt varchar(12));
ALTER TABLE ttstlocs ADD COLUMN IF NOT EXISTS instid integer;
ALTER TABLE ttstlocs ADD COLUMN IF NOT EXISTS tt_codart varchar(50);
ALTER TABLE ttstlocs ADD COLUMN IF NOT EXISTS tt_fase numeric(18,6);
ALTER TABLE ttstlocs ADD COLUMN IF NOT EXISTS tt_magaz integer;
ALTER TABLE ttstlocs ADD COLUMN IF NOT EXISTS tt_qtacar numeric(18,6);
ALTER TABLE ttstlocs ADD COLUMN IF NOT EXISTS tt_quant integer;
ALTER TABLE ttstlocs ADD COLUMN IF NOT EXISTS tt_ubicaz varchar(255);

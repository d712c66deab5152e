-- Part 127 (CLDCGRNPR): the tables and columns that its SQL reads and writes, in their plainest form.
-- Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS moviva (codditt varchar(12));
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_datreg timestamp;
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_numpro numeric(18,6);
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_numreg numeric(18,6);
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_tregiva varchar(255);

CREATE TABLE IF NOT EXISTS prinot (codditt varchar(12));
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_alfdoc varchar(255);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_alfpro varchar(255);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_causale integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_datreg timestamp;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_nregiva numeric(18,6);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_numdoc integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_numpro numeric(18,6);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_numreg numeric(18,6);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_riga varchar(50);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_tregiva varchar(255);

CREATE TABLE IF NOT EXISTS scaden (codditt varchar(12));
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_datreg timestamp;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_numprot numeric(18,6);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_numreg numeric(18,6);

CREATE TABLE IF NOT EXISTS tabcauc (tb_codcauc numeric(18,6), PRIMARY KEY (tb_codcauc));
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_anno numeric(18,6);
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_codcauc numeric(18,6);
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_numregi2 numeric(18,6);
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_obbnpro varchar(1);
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_tipoprot varchar(255);
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_tipreg varchar(255);
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_tipreg2 varchar(255);
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_udatreg timestamp;
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_unumreg numeric(18,6);
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_utipreg varchar(255);

CREATE TABLE IF NOT EXISTS tabduri (codditt varchar(12));
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datregef timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numprot numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numregef numeric(18,6);

-- Part 127 (CLDCGRNPR): the tables and columns that its SQL reads and writes, in their plainest form.
-- Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS moviva (codditt varchar(12));
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_datreg timestamp;
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_numpro integer;
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_numreg integer;
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_tregiva varchar(255);

CREATE TABLE IF NOT EXISTS prinot (codditt varchar(12));
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_alfdoc varchar(255);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_alfpro varchar(255);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_causale integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_datreg timestamp;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_nregiva integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_numdoc integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_numpro integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_numreg integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_riga integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_tregiva varchar(255);

CREATE TABLE IF NOT EXISTS scaden (codditt varchar(12));
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_datreg timestamp;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_numprot numeric(18,6);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_numreg integer;

CREATE TABLE IF NOT EXISTS tabcauc (tb_codcauc integer, PRIMARY KEY (tb_codcauc));
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_anno numeric(18,6);
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_codcauc integer;
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_numregi2 integer;
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_obbnpro varchar(1);
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_tipreg varchar(255);
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_tipreg2 varchar(255);
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_udatreg timestamp;
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_unumreg integer;
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_utipreg varchar(255);

CREATE TABLE IF NOT EXISTS tabduri (codditt varchar(12));
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_tipoprot varchar(1);

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datregef timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numprot integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numregef integer;

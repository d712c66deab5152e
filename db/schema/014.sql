-- Part 014 (CLDCGHLPA): the tables and columns that its SQL reads and writes. Types from the code;
-- shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS moviva (codditt varchar(12));
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_causale integer;

CREATE TABLE IF NOT EXISTS prinot (codditt varchar(12));
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_causale integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_codvalu integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_conto integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_escomp integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_importo numeric(18,2);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_impval numeric(18,2);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_integr varchar(255);

CREATE TABLE IF NOT EXISTS tabanaz (codditt varchar(12), PRIMARY KEY (codditt));
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_escomp integer;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_escompp integer;

CREATE TABLE IF NOT EXISTS tabcauc (tb_codcauc integer, PRIMARY KEY (tb_codcauc));
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_codcauc integer;

CREATE TABLE IF NOT EXISTS tabvalu (tb_codvalu numeric(18,6), PRIMARY KEY (tb_codvalu));
ALTER TABLE tabvalu ADD COLUMN IF NOT EXISTS tb_codvalu numeric(18,6);

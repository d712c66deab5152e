-- Part 031 (CLDMGVQTA): the tables and columns that its SQL reads and writes. Types from the code;
-- shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS artdefx (codditt varchar(12), adx_codart varchar(255), PRIMARY KEY (codditt, adx_codart));
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_lpeucos numeric(18,6);
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_lprezzo numeric(18,6);
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_lultcos numeric(18,6);
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_peucos numeric(18,6);
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_ultcos numeric(18,6);
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_ultpre numeric(18,6);

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gescomm varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_geslotti varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gestmatr varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gesubic varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_oragg numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_perqta numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ultagg timestamp;

CREATE TABLE IF NOT EXISTS artpro (codditt varchar(12), ap_codart varchar(255), ap_magaz integer, ap_fase integer, PRIMARY KEY (codditt, ap_codart, ap_magaz, ap_fase));

CREATE TABLE IF NOT EXISTS artprox (codditt varchar(12), apx_codart varchar(255), apx_fase integer, PRIMARY KEY (codditt, apx_codart, apx_fase));
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_peucos numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_ultcos numeric(18,6);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_ultpre numeric(18,6);

CREATE TABLE IF NOT EXISTS listini (codditt varchar(12));
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codart varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codvalu integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_perqta numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_prezzo numeric(18,6);

CREATE TABLE IF NOT EXISTS listprod (codditt varchar(12));
ALTER TABLE listprod ADD COLUMN IF NOT EXISTS lp_codart varchar(50);

CREATE TABLE IF NOT EXISTS lotcpro (codditt varchar(12));
ALTER TABLE lotcpro ADD COLUMN IF NOT EXISTS lp_codart varchar(255);

CREATE TABLE IF NOT EXISTS movcona (codditt varchar(12));
ALTER TABLE movcona ADD COLUMN IF NOT EXISTS mma_codart varchar(50);
ALTER TABLE movcona ADD COLUMN IF NOT EXISTS mma_perqta numeric(18,6);
ALTER TABLE movcona ADD COLUMN IF NOT EXISTS mma_prezval numeric(18,6);
ALTER TABLE movcona ADD COLUMN IF NOT EXISTS mma_prezzo numeric(18,6);

CREATE TABLE IF NOT EXISTS movmag (codditt varchar(12), mm_tipork varchar(255), mm_anno integer, mm_serie varchar(255), mm_numdoc integer, mm_riga integer, PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga));
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codart varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_costorel numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_perqta numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_prelist numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_preziva numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_prezvalc numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_prezzo numeric(18,6);

CREATE TABLE IF NOT EXISTS movord (codditt varchar(12), mo_tipork varchar(255), mo_anno integer, mo_serie varchar(255), mo_numord integer, mo_riga integer, PRIMARY KEY (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga));
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_codart varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_perqta numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_prelist numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_preziva numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_prezvalc numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_prezzo numeric(18,6);

CREATE TABLE IF NOT EXISTS movprb (codditt varchar(12), mm_tipork varchar(255), mm_anno integer, mm_serie varchar(255), mm_numdoc integer, mm_riga integer, PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga));
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_codart varchar(255);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_costorel numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_perqta numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_prelist numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_preziva numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_prezvalc numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_prezzo numeric(18,6);

CREATE TABLE IF NOT EXISTS nnmatrics (codditt varchar(12));
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_codart varchar(255);

CREATE TABLE IF NOT EXISTS ordlist (codditt varchar(12), ol_progr integer, PRIMARY KEY (codditt, ol_progr));
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_codart varchar(255);
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_perqta numeric(18,6);
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_prelist numeric(18,6);
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_prezvalc numeric(18,6);
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_prezzo numeric(18,6);

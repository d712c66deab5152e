-- Part 026 (CLDMGETTE): the tables and columns that its SQL reads and writes, in their
-- plainest form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codtagl integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_confez2 numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gesfasi varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_qtacon2 numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_stainv varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ultfase integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_unmis varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_unmis2 numeric(18,6);

CREATE TABLE IF NOT EXISTS barcode (codditt varchar(12));
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_codart varchar(255);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_code varchar(255);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_datagg timestamp;
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_datins timestamp;
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_oragg numeric(18,6);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_orins numeric(18,6);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_quant numeric(18,6);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_tagl varchar(255);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_tipo varchar(255);
ALTER TABLE barcode ADD COLUMN IF NOT EXISTS bc_unmis varchar(255);

CREATE TABLE IF NOT EXISTS codarfo (codditt varchar(12));
ALTER TABLE codarfo ADD COLUMN IF NOT EXISTS caf_codarfo varchar(255);
ALTER TABLE codarfo ADD COLUMN IF NOT EXISTS caf_codart varchar(255);
ALTER TABLE codarfo ADD COLUMN IF NOT EXISTS caf_desnote varchar(255);

CREATE TABLE IF NOT EXISTS listsar (codditt varchar(12), lsa_codlsar integer, lsa_riga integer, PRIMARY KEY (codditt, lsa_codlsar, lsa_riga));
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_codart varchar(255);
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_codlsar integer;
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_note varchar(255);
ALTER TABLE listsar ADD COLUMN IF NOT EXISTS lsa_tctaglia varchar(255);

CREATE TABLE IF NOT EXISTS movord (codditt varchar(12), mo_tipork varchar(255), mo_anno integer, mo_serie varchar(255), mo_numord integer, mo_riga integer, PRIMARY KEY (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga));
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_anno integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_codart varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_numord integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_riga integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_serie varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_tipork varchar(255);

CREATE TABLE IF NOT EXISTS testord (codditt varchar(12), td_tipork varchar(255), td_anno integer, td_serie varchar(255), td_numord integer, PRIMARY KEY (codditt, td_tipork, td_anno, td_serie, td_numord));
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_anno integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_conto integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_datord timestamp;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_numord integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_serie varchar(255);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_tipork varchar(255);

CREATE TABLE IF NOT EXISTS ttstmatr (codditt varchar(12));
ALTER TABLE ttstmatr ADD COLUMN IF NOT EXISTS instid numeric(18,6);
ALTER TABLE ttstmatr ADD COLUMN IF NOT EXISTS tt_aammgg timestamp;
ALTER TABLE ttstmatr ADD COLUMN IF NOT EXISTS tt_anno integer;
ALTER TABLE ttstmatr ADD COLUMN IF NOT EXISTS tt_carscar numeric(18,6);
ALTER TABLE ttstmatr ADD COLUMN IF NOT EXISTS tt_causale numeric(18,6);
ALTER TABLE ttstmatr ADD COLUMN IF NOT EXISTS tt_codart varchar(255);
ALTER TABLE ttstmatr ADD COLUMN IF NOT EXISTS tt_conto integer;
ALTER TABLE ttstmatr ADD COLUMN IF NOT EXISTS tt_fase numeric(18,6);
ALTER TABLE ttstmatr ADD COLUMN IF NOT EXISTS tt_magaz numeric(18,6);
ALTER TABLE ttstmatr ADD COLUMN IF NOT EXISTS tt_matric varchar(255);
ALTER TABLE ttstmatr ADD COLUMN IF NOT EXISTS tt_numdoc numeric(18,6);
ALTER TABLE ttstmatr ADD COLUMN IF NOT EXISTS tt_prezzo numeric(18,6);
ALTER TABLE ttstmatr ADD COLUMN IF NOT EXISTS tt_qtacar numeric(18,6);
ALTER TABLE ttstmatr ADD COLUMN IF NOT EXISTS tt_quant integer;
ALTER TABLE ttstmatr ADD COLUMN IF NOT EXISTS tt_riferim varchar(255);
ALTER TABLE ttstmatr ADD COLUMN IF NOT EXISTS tt_riga integer;
ALTER TABLE ttstmatr ADD COLUMN IF NOT EXISTS tt_serie varchar(255);
ALTER TABLE ttstmatr ADD COLUMN IF NOT EXISTS tt_tipork numeric(18,6);
ALTER TABLE ttstmatr ADD COLUMN IF NOT EXISTS tt_valcar numeric(18,6);
ALTER TABLE ttstmatr ADD COLUMN IF NOT EXISTS tt_valore numeric(18,6);

CREATE TABLE IF NOT EXISTS ttstmats (codditt varchar(12));
ALTER TABLE ttstmats ADD COLUMN IF NOT EXISTS instid integer;
ALTER TABLE ttstmats ADD COLUMN IF NOT EXISTS tt_codart varchar(255);
ALTER TABLE ttstmats ADD COLUMN IF NOT EXISTS tt_destagl varchar(255);
ALTER TABLE ttstmats ADD COLUMN IF NOT EXISTS tt_fase numeric(18,6);
ALTER TABLE ttstmats ADD COLUMN IF NOT EXISTS tt_magaz numeric(18,6);
ALTER TABLE ttstmats ADD COLUMN IF NOT EXISTS tt_matric varchar(255);
ALTER TABLE ttstmats ADD COLUMN IF NOT EXISTS tt_qtacar numeric(18,6);
ALTER TABLE ttstmats ADD COLUMN IF NOT EXISTS tt_quant integer;
ALTER TABLE ttstmats ADD COLUMN IF NOT EXISTS tt_valcar numeric(18,6);
ALTER TABLE ttstmats ADD COLUMN IF NOT EXISTS tt_valore numeric(18,6);


-- Part 214 (CLDCGEXTS): the tables and columns that its SQL reads and writes, in their plainest
-- form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_cap varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_citta varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codfis varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codnscol varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_faxtlx varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_indir varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_note2 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_pariva varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_persfg varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_prov varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_stato varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_telef varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_tipo varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_tpsogiva varchar(255);

CREATE TABLE IF NOT EXISTS intrac (codditt varchar(12));
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_codrsta numeric(18,6);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_pndatreg timestamp;
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_pnnumreg numeric(18,6);
ALTER TABLE intrac ADD COLUMN IF NOT EXISTS ik_progr integer;

CREATE TABLE IF NOT EXISTS prinot (codditt varchar(12));
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_alfdoc varchar(255);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_alfpar varchar(255);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_annpar integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_causale integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_conto integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_datdoc timestamp;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_datreg timestamp;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_integr varchar(255);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_nregiva integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_numdoc integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_numpar integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_numpro integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_numreg integer;

CREATE TABLE IF NOT EXISTS tabcauc (tb_codcauc integer, PRIMARY KEY (tb_codcauc));

CREATE TABLE IF NOT EXISTS tabrsta (tb_codrsta numeric(18,6), PRIMARY KEY (tb_codrsta));
ALTER TABLE tabrsta ADD COLUMN IF NOT EXISTS tb_ccond varchar(1);

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datregef timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numregef integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_pagato numeric(18,6);

CREATE TABLE IF NOT EXISTS valvari (codditt varchar(12));
ALTER TABLE valvari ADD COLUMN IF NOT EXISTS vv_codvari varchar(255);
ALTER TABLE valvari ADD COLUMN IF NOT EXISTS vv_desvvar text;
ALTER TABLE valvari ADD COLUMN IF NOT EXISTS vv_valvari varchar(255);

-- Part 185 (CLDCGDCST): the tables and columns that its SQL reads and writes, in their plainest
-- form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS accdito (codditt varchar(12));
ALTER TABLE accdito ADD COLUMN IF NOT EXISTS opdi_opnome varchar(255);

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_blocco varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codanag numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_tipo varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_ultagg timestamp;

CREATE TABLE IF NOT EXISTS leads (codditt varchar(12));
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_conto numeric(18,6);

CREATE TABLE IF NOT EXISTS moviva (codditt varchar(12));
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_contocf numeric(18,6);
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_datreg timestamp;
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_escomp numeric(18,6);
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_imponib numeric(18,6);
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_tipoivaed varchar(255);
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_tregiva numeric(18,6);

CREATE TABLE IF NOT EXISTS movmag (codditt varchar(12));
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_anno numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codiva numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_numdoc numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_riga numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_serie varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_tipork varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_valdisimp numeric(18,6);

CREATE TABLE IF NOT EXISTS movord (codditt varchar(12));
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_anno numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_codiva numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_flevas varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_numord numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_serie varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_tipork varchar(255);

CREATE TABLE IF NOT EXISTS prinot (codditt varchar(12));
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_conto numeric(18,6);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_controp numeric(18,6);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_escomp numeric(18,6);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_importo numeric(18,6);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_integr varchar(255);

CREATE TABLE IF NOT EXISTS scaden (codditt varchar(12));
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_codbanc numeric(18,6);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_codcage numeric(18,6);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_codincdiff numeric(18,6);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_codpaga numeric(18,6);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_codvalu numeric(18,6);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_conto numeric(18,6);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_controp numeric(18,6);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_darave varchar(255);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_datreg timestamp;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_datsca timestamp;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_dtdist timestamp;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_flsaldato varchar(255);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_importo numeric(18,6);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_insolu varchar(255);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_integr varchar(255);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_tippaga numeric(18,6);

CREATE TABLE IF NOT EXISTS tabbanc (codditt varchar(12), tb_codbanc numeric(18,6), PRIMARY KEY (codditt, tb_codbanc));
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_desbanc text;

CREATE TABLE IF NOT EXISTS tabciva (tb_codciva numeric(18,6), PRIMARY KEY (tb_codciva));

CREATE TABLE IF NOT EXISTS tabpaga (tb_codpaga numeric(18,6), PRIMARY KEY (tb_codpaga));
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_despaga text;

CREATE TABLE IF NOT EXISTS tabtpbf (codditt varchar(12), tb_codtpbf numeric(18,6), PRIMARY KEY (codditt, tb_codtpbf));
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS tb_flresocl varchar(255);

CREATE TABLE IF NOT EXISTS tabvalu (tb_codvalu numeric(18,6), PRIMARY KEY (tb_codvalu));
ALTER TABLE tabvalu ADD COLUMN IF NOT EXISTS tb_desvalu text;

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_abbuono numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_anno numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codpaga numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_conto numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datdoc timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_flcont varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_flfatt varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numdoc numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_pagato numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_proforma varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_serie varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tipobf varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tipork varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totdoc numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totomag numeric(18,6);

CREATE TABLE IF NOT EXISTS testord (codditt varchar(12));
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_anno numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_codpaga numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_conto numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_datord timestamp;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_numord numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_serie varchar(255);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_tipork varchar(255);

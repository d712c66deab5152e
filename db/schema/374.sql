-- Part 374 (CLDRECHIC, for 054 CLERECHIC): the cash closings of the points of sale, designed here from
-- what CLERECHIC and its screen read. A closing (rechiusc, cc_progr) of a cash point (cc_codrepc) taken
-- at cc_dachiu/cc_orachiu (HHMM) for the period from cc_dataper, series cc_serie, with up to five foreign
-- currencies (cc_codvaluta1-5) and the pieces counted (cc_cent01 ... cc_euro500); its grid by cause and
-- means of payment (rechiuscd, the first four columns codditt, cd_progr, cd_riga, cd_causale); its split
-- by document type (rechiuscdoc, in cd_ordine) and by VAT code (rechiusciva, 0 the total). The cash
-- point's documents (testmagc.tm_codrepc) and movements (movcassa.mc_codrepc) not yet closed have
-- tm_progchiu/mc_idchiusura 0; testmagc.tm_flscontr 'S' marks a document issued with a fiscal receipt.
-- tabrepc names its register (tabrere, whose plant tabstab gives the default series) and its cash
-- device (tabreec: the folder, command file, closing command and semaphore file of the device).
-- ttcastiva is the work table of the takings by VAT code; recomande the pending orders of a cash point.
CREATE TABLE IF NOT EXISTS rechiusc (codditt varchar(12) NOT NULL, cc_progr integer NOT NULL, PRIMARY KEY (codditt, cc_progr));
ALTER TABLE rechiusc ADD COLUMN IF NOT EXISTS cc_codrepc varchar(255);
ALTER TABLE rechiusc ADD COLUMN IF NOT EXISTS cc_dachiu timestamp;
ALTER TABLE rechiusc ADD COLUMN IF NOT EXISTS cc_orachiu integer;
ALTER TABLE rechiusc ADD COLUMN IF NOT EXISTS cc_dataper timestamp;
ALTER TABLE rechiusc ADD COLUMN IF NOT EXISTS cc_serie integer;
ALTER TABLE rechiusc ADD COLUMN IF NOT EXISTS cc_opnome varchar(20);
ALTER TABLE rechiusc ADD COLUMN IF NOT EXISTS cc_codvaluta1 integer;
ALTER TABLE rechiusc ADD COLUMN IF NOT EXISTS cc_codvaluta2 integer;
ALTER TABLE rechiusc ADD COLUMN IF NOT EXISTS cc_codvaluta3 integer;
ALTER TABLE rechiusc ADD COLUMN IF NOT EXISTS cc_codvaluta4 integer;
ALTER TABLE rechiusc ADD COLUMN IF NOT EXISTS cc_codvaluta5 integer;
ALTER TABLE rechiusc ADD COLUMN IF NOT EXISTS cc_cent01 integer;
ALTER TABLE rechiusc ADD COLUMN IF NOT EXISTS cc_cent02 integer;
ALTER TABLE rechiusc ADD COLUMN IF NOT EXISTS cc_cent05 integer;
ALTER TABLE rechiusc ADD COLUMN IF NOT EXISTS cc_cent10 integer;
ALTER TABLE rechiusc ADD COLUMN IF NOT EXISTS cc_cent20 integer;
ALTER TABLE rechiusc ADD COLUMN IF NOT EXISTS cc_cent50 integer;
ALTER TABLE rechiusc ADD COLUMN IF NOT EXISTS cc_euro01 integer;
ALTER TABLE rechiusc ADD COLUMN IF NOT EXISTS cc_euro02 integer;
ALTER TABLE rechiusc ADD COLUMN IF NOT EXISTS cc_euro05 integer;
ALTER TABLE rechiusc ADD COLUMN IF NOT EXISTS cc_euro10 integer;
ALTER TABLE rechiusc ADD COLUMN IF NOT EXISTS cc_euro20 integer;
ALTER TABLE rechiusc ADD COLUMN IF NOT EXISTS cc_euro50 integer;
ALTER TABLE rechiusc ADD COLUMN IF NOT EXISTS cc_euro100 integer;
ALTER TABLE rechiusc ADD COLUMN IF NOT EXISTS cc_euro200 integer;
ALTER TABLE rechiusc ADD COLUMN IF NOT EXISTS cc_euro500 integer;

CREATE TABLE IF NOT EXISTS rechiuscd (codditt varchar(12) NOT NULL, cd_progr integer NOT NULL, cd_riga integer NOT NULL, cd_causale varchar(1), PRIMARY KEY (codditt, cd_progr, cd_riga));
ALTER TABLE rechiuscd ADD COLUMN IF NOT EXISTS cd_contanti numeric(18,6);
ALTER TABLE rechiuscd ADD COLUMN IF NOT EXISTS cd_assegni numeric(18,6);
ALTER TABLE rechiuscd ADD COLUMN IF NOT EXISTS cd_cartecredito numeric(18,6);
ALTER TABLE rechiuscd ADD COLUMN IF NOT EXISTS cd_bancomat numeric(18,6);
ALTER TABLE rechiuscd ADD COLUMN IF NOT EXISTS cd_finanziamento numeric(18,6);
ALTER TABLE rechiuscd ADD COLUMN IF NOT EXISTS cd_altro numeric(18,6);
ALTER TABLE rechiuscd ADD COLUMN IF NOT EXISTS cd_buonipasto numeric(18,6);
ALTER TABLE rechiuscd ADD COLUMN IF NOT EXISTS cd_tessera numeric(18,6);
ALTER TABLE rechiuscd ADD COLUMN IF NOT EXISTS cd_contnoval numeric(18,6);
ALTER TABLE rechiuscd ADD COLUMN IF NOT EXISTS cd_contval1 numeric(18,6);
ALTER TABLE rechiuscd ADD COLUMN IF NOT EXISTS cd_contval2 numeric(18,6);
ALTER TABLE rechiuscd ADD COLUMN IF NOT EXISTS cd_contval3 numeric(18,6);
ALTER TABLE rechiuscd ADD COLUMN IF NOT EXISTS cd_contval4 numeric(18,6);
ALTER TABLE rechiuscd ADD COLUMN IF NOT EXISTS cd_contval5 numeric(18,6);
ALTER TABLE rechiuscd ADD COLUMN IF NOT EXISTS cd_totale numeric(18,6);

CREATE TABLE IF NOT EXISTS rechiuscdoc (codditt varchar(12) NOT NULL, cd_progr integer NOT NULL, cd_tipork varchar(1) NOT NULL, PRIMARY KEY (codditt, cd_progr, cd_tipork));
ALTER TABLE rechiuscdoc ADD COLUMN IF NOT EXISTS cd_ordine integer;
ALTER TABLE rechiuscdoc ADD COLUMN IF NOT EXISTS cd_totdoc integer;
ALTER TABLE rechiuscdoc ADD COLUMN IF NOT EXISTS cd_valdoc numeric(18,6);
ALTER TABLE rechiuscdoc ADD COLUMN IF NOT EXISTS cd_valsco numeric(18,6);
ALTER TABLE rechiuscdoc ADD COLUMN IF NOT EXISTS cd_incdoc numeric(18,6);
ALTER TABLE rechiuscdoc ADD COLUMN IF NOT EXISTS cd_incsco numeric(18,6);
ALTER TABLE rechiuscdoc ADD COLUMN IF NOT EXISTS cd_noincdoc numeric(18,6);
ALTER TABLE rechiuscdoc ADD COLUMN IF NOT EXISTS cd_noincsco numeric(18,6);

CREATE TABLE IF NOT EXISTS rechiusciva (codditt varchar(12) NOT NULL, ci_progr integer NOT NULL, ci_codiva integer NOT NULL, PRIMARY KEY (codditt, ci_progr, ci_codiva));
ALTER TABLE rechiusciva ADD COLUMN IF NOT EXISTS ci_impdoc numeric(18,6);
ALTER TABLE rechiusciva ADD COLUMN IF NOT EXISTS ci_ivadoc numeric(18,6);
ALTER TABLE rechiusciva ADD COLUMN IF NOT EXISTS ci_totdoc numeric(18,6);
ALTER TABLE rechiusciva ADD COLUMN IF NOT EXISTS ci_impsco numeric(18,6);
ALTER TABLE rechiusciva ADD COLUMN IF NOT EXISTS ci_ivasco numeric(18,6);
ALTER TABLE rechiusciva ADD COLUMN IF NOT EXISTS ci_totsco numeric(18,6);

CREATE TABLE IF NOT EXISTS movcassa (codditt varchar(12));
ALTER TABLE movcassa ADD COLUMN IF NOT EXISTS mc_progr integer;
ALTER TABLE movcassa ADD COLUMN IF NOT EXISTS mc_codrepc varchar(255);
ALTER TABLE movcassa ADD COLUMN IF NOT EXISTS mc_datmov timestamp;
ALTER TABLE movcassa ADD COLUMN IF NOT EXISTS mc_oramovi numeric(18,6);
ALTER TABLE movcassa ADD COLUMN IF NOT EXISTS mc_causale varchar(255);
ALTER TABLE movcassa ADD COLUMN IF NOT EXISTS mc_importo numeric(18,2);
ALTER TABLE movcassa ADD COLUMN IF NOT EXISTS mc_tipincecr varchar(1);
ALTER TABLE movcassa ADD COLUMN IF NOT EXISTS mc_conto integer;
ALTER TABLE movcassa ADD COLUMN IF NOT EXISTS mc_opnome varchar(20);
ALTER TABLE movcassa ADD COLUMN IF NOT EXISTS mc_note varchar(255);
ALTER TABLE movcassa ADD COLUMN IF NOT EXISTS mc_idchiusura numeric(18,6);
ALTER TABLE movcassa ADD COLUMN IF NOT EXISTS mc_datapertura timestamp;

CREATE TABLE IF NOT EXISTS testmagc (codditt varchar(12));
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_tipork varchar(1);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_anno integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_serie varchar(3);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_numdoc integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_codrepc varchar(255);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_progchiu integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_flscontr varchar(1);
CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tipork varchar(1);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_anno integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_serie varchar(3);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numdoc integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datdoc timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_conto integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totdoc numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_abbuono numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_pagato numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_pagato2 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_resto numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codpaga integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codpaga2 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_valuta integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codiva_1 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_imponib_1 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_imposta_1 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codiva_2 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_imponib_2 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_imposta_2 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codiva_3 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_imponib_3 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_imposta_3 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codiva_4 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_imponib_4 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_imposta_4 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codiva_5 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_imponib_5 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_imposta_5 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codiva_6 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_imponib_6 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_imposta_6 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codiva_7 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_imponib_7 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_imposta_7 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codiva_8 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_imponib_8 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_imposta_8 numeric(18,6);

CREATE TABLE IF NOT EXISTS tabrepc (codditt varchar(12) NOT NULL, tb_codrepc varchar(255) NOT NULL, PRIMARY KEY (codditt, tb_codrepc));
ALTER TABLE tabrepc ADD COLUMN IF NOT EXISTS tb_codrere integer;
ALTER TABLE tabrepc ADD COLUMN IF NOT EXISTS tb_codreec integer;
CREATE TABLE IF NOT EXISTS tabrere (codditt varchar(12), tb_codrere integer, PRIMARY KEY (codditt, tb_codrere));
ALTER TABLE tabrere ADD COLUMN IF NOT EXISTS tb_desrere varchar(50);
ALTER TABLE tabrere ADD COLUMN IF NOT EXISTS tb_codstab numeric(18,6);
CREATE TABLE IF NOT EXISTS tabstab (codditt varchar(12), tb_codstab integer, PRIMARY KEY (codditt, tb_codstab));
ALTER TABLE tabstab ADD COLUMN IF NOT EXISTS tb_seriedef varchar(3);
CREATE TABLE IF NOT EXISTS tabreec (codditt varchar(12) NOT NULL, tb_codreec integer NOT NULL, PRIMARY KEY (codditt, tb_codreec));
ALTER TABLE tabreec ADD COLUMN IF NOT EXISTS tb_desreec varchar(50);
ALTER TABLE tabreec ADD COLUMN IF NOT EXISTS tb_dirfile varchar(255);
ALTER TABLE tabreec ADD COLUMN IF NOT EXISTS tb_sanomefile varchar(255);
ALTER TABLE tabreec ADD COLUMN IF NOT EXISTS tb_chiucas varchar(255);
ALTER TABLE tabreec ADD COLUMN IF NOT EXISTS tb_safilesema varchar(255);
ALTER TABLE tabreec ADD COLUMN IF NOT EXISTS tb_cfgstr3 varchar(255);
ALTER TABLE tabvalu ADD COLUMN IF NOT EXISTS tb_cambvenret numeric(18,6);
ALTER TABLE tabvalu ADD COLUMN IF NOT EXISTS tb_desvalu varchar(50);
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_concassp integer;

CREATE TABLE IF NOT EXISTS ttcastiva (codditt varchar(12), instid integer, cv_codiva integer);
ALTER TABLE ttcastiva ADD COLUMN IF NOT EXISTS cv_desciva varchar(50);
ALTER TABLE ttcastiva ADD COLUMN IF NOT EXISTS cv_imponib numeric(18,6);
ALTER TABLE ttcastiva ADD COLUMN IF NOT EXISTS cv_imposta numeric(18,6);
ALTER TABLE ttcastiva ADD COLUMN IF NOT EXISTS cv_totale numeric(18,6);
CREATE TABLE IF NOT EXISTS recomande (codditt varchar(12), rc_progr integer);
ALTER TABLE recomande ADD COLUMN IF NOT EXISTS rc_codrepc varchar(255);
ALTER TABLE recomande ADD COLUMN IF NOT EXISTS rc_codart varchar(50);
ALTER TABLE recomande ADD COLUMN IF NOT EXISTS rc_quant numeric(18,6);
ALTER TABLE recomande ADD COLUMN IF NOT EXISTS rc_datcom timestamp;

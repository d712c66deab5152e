-- Part 177 (CLDVEFADI): the tables and columns that its SQL reads and writes, in their plainest
-- form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_ numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codnscol numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_note text;

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codiva numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_stainv varchar(255);

CREATE TABLE IF NOT EXISTS codarfo (codditt varchar(12));
ALTER TABLE codarfo ADD COLUMN IF NOT EXISTS caf_codarfo numeric(18,6);
ALTER TABLE codarfo ADD COLUMN IF NOT EXISTS caf_codart varchar(255);
ALTER TABLE codarfo ADD COLUMN IF NOT EXISTS caf_conto numeric(18,6);

CREATE TABLE IF NOT EXISTS destdiv (codditt varchar(12));
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_coddest numeric(18,6);
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_conto numeric(18,6);

CREATE TABLE IF NOT EXISTS keymag (codditt varchar(12));
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_anno numeric(18,6);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_codart varchar(255);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_conto numeric(18,6);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_magaz numeric(18,6);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_numdoc numeric(18,6);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_riga numeric(18,6);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_serie varchar(255);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_tipork varchar(255);

CREATE TABLE IF NOT EXISTS listsel (codditt varchar(12));
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS lse_codlsel numeric(18,6);
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS lse_conto numeric(18,6);
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS lse_note text;
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS tm_conto numeric(18,6);

CREATE TABLE IF NOT EXISTS moviva (codditt varchar(12));
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_datreg timestamp;
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_nregiva numeric(18,6);
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_numreg numeric(18,6);
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_tregiva numeric(18,6);

CREATE TABLE IF NOT EXISTS movmag (codditt varchar(12));
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_anno numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codart varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codiva numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_colli numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_controp numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_numdoc numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_perqta numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_preziva numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_prezvalc numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_prezzo numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_quant numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_scont1 numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_scont2 numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_scont3 numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_scont4 numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_scont5 numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_scont6 numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_scontp numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_scontv numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_serie varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_stasino varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_tipork varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_vprovv numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_vprovv2 numeric(18,6);

CREATE TABLE IF NOT EXISTS scaden (codditt varchar(12));
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_alfpar varchar(255);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_annpar numeric(18,6);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_conto numeric(18,6);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_datreg timestamp;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_flsaldato varchar(255);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_numpar numeric(18,6);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_numrata numeric(18,6);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_numreg numeric(18,6);

CREATE TABLE IF NOT EXISTS tabbanc (codditt varchar(12), tb_codbanc numeric(18,6), PRIMARY KEY (codditt, tb_codbanc));

CREATE TABLE IF NOT EXISTS tabcage (codditt varchar(12), tb_codcage numeric(18,6), PRIMARY KEY (codditt, tb_codcage));

CREATE TABLE IF NOT EXISTS tabciva (tb_codciva numeric(18,6), PRIMARY KEY (tb_codciva));
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_tipiva numeric(18,6);

CREATE TABLE IF NOT EXISTS tabduri (codditt varchar(12));
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_anno numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_unumreg numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_utipreg numeric(18,6);

CREATE TABLE IF NOT EXISTS tablsel (codditt varchar(12), tb_codlsel numeric(18,6), PRIMARY KEY (codditt, tb_codlsel));
ALTER TABLE tablsel ADD COLUMN IF NOT EXISTS tb_deslsel text;
ALTER TABLE tablsel ADD COLUMN IF NOT EXISTS tb_dtcomp timestamp;
ALTER TABLE tablsel ADD COLUMN IF NOT EXISTS tb_lselnote numeric(18,6);
ALTER TABLE tablsel ADD COLUMN IF NOT EXISTS tb_opnomeinc varchar(255);

CREATE TABLE IF NOT EXISTS tabpaga (tb_codpaga numeric(18,6), PRIMARY KEY (tb_codpaga));
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_decpaga numeric(18,6);
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_ggcalend numeric(18,6);

CREATE TABLE IF NOT EXISTS tabtpbf (codditt varchar(12), tb_codtpbf numeric(18,6), PRIMARY KEY (codditt, tb_codtpbf));

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_alffat varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_annfat numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_anno numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codagen numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codagen2 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codbanc numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_coddest numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codese numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codpaga numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_contfatt numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_conto numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datapag timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datdoc timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datfat timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_flfatt varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numdoc numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numfat numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_scont1 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_scont2 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_scopag numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_scorpo varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_serie varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tipobf varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tipork varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tiporkfat varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_ultagg timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_valuta numeric(18,6);

CREATE TABLE IF NOT EXISTS testmagc (codditt varchar(12));
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_anno numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_numdoc numeric(18,6);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_serie varchar(255);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_tipork varchar(255);

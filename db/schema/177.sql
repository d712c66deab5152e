-- Part 177 (CLDVEFADI): the tables and columns that its SQL reads and writes, in their plainest
-- form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_ numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codnscol varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_note text;

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codiva integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_stainv varchar(1);

CREATE TABLE IF NOT EXISTS codarfo (codditt varchar(12));
ALTER TABLE codarfo ADD COLUMN IF NOT EXISTS caf_codarfo varchar(255);
ALTER TABLE codarfo ADD COLUMN IF NOT EXISTS caf_codart varchar(255);
ALTER TABLE codarfo ADD COLUMN IF NOT EXISTS caf_conto numeric(18,6);

CREATE TABLE IF NOT EXISTS destdiv (codditt varchar(12), dd_conto integer, dd_coddest integer, PRIMARY KEY (codditt, dd_conto, dd_coddest));
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_coddest integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_conto integer;

CREATE TABLE IF NOT EXISTS keymag (codditt varchar(12), km_tipork varchar(255), km_anno integer, km_serie varchar(255), km_numdoc integer, km_riga integer, PRIMARY KEY (codditt, km_tipork, km_anno, km_serie, km_numdoc, km_riga));
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_anno integer;
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_codart varchar(255);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_conto integer;
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_magaz integer;
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_numdoc integer;
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_riga integer;
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_serie varchar(255);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_tipork varchar(255);

CREATE TABLE IF NOT EXISTS listsel (codditt varchar(12), lse_codlsel integer, lse_conto integer, PRIMARY KEY (codditt, lse_codlsel, lse_conto));
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS lse_codlsel integer;
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS lse_conto integer;
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS lse_note text;
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS tm_conto integer;

CREATE TABLE IF NOT EXISTS moviva (codditt varchar(12));
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_datreg timestamp;
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_nregiva integer;
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_numreg integer;
ALTER TABLE moviva ADD COLUMN IF NOT EXISTS mi_tregiva varchar(255);

CREATE TABLE IF NOT EXISTS movmag (codditt varchar(12), mm_tipork varchar(255), mm_anno integer, mm_serie varchar(255), mm_numdoc integer, mm_riga integer, PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga));
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_anno integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codart varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codiva integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_colli numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_controp integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_numdoc integer;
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
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_annpar integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_conto integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_datreg timestamp;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_flsaldato varchar(1);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_numpar integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_numrata integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_numreg integer;

CREATE TABLE IF NOT EXISTS tabbanc (codditt varchar(12), tb_codbanc integer, PRIMARY KEY (codditt, tb_codbanc));

CREATE TABLE IF NOT EXISTS tabcage (codditt varchar(12), tb_codcage integer, PRIMARY KEY (codditt, tb_codcage));

CREATE TABLE IF NOT EXISTS tabciva (tb_codciva integer, PRIMARY KEY (tb_codciva));
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_tipiva integer;

CREATE TABLE IF NOT EXISTS tabduri (codditt varchar(12));
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_anno numeric(18,6);
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_unumreg integer;
ALTER TABLE tabduri ADD COLUMN IF NOT EXISTS tb_utipreg varchar(255);

CREATE TABLE IF NOT EXISTS tablsel (codditt varchar(12), tb_codlsel integer, PRIMARY KEY (codditt, tb_codlsel));
ALTER TABLE tablsel ADD COLUMN IF NOT EXISTS tb_deslsel text;
ALTER TABLE tablsel ADD COLUMN IF NOT EXISTS tb_dtcomp timestamp;
ALTER TABLE tablsel ADD COLUMN IF NOT EXISTS tb_lselnote numeric(18,6);
ALTER TABLE tablsel ADD COLUMN IF NOT EXISTS tb_opnomeinc varchar(255);

CREATE TABLE IF NOT EXISTS tabpaga (tb_codpaga integer, PRIMARY KEY (tb_codpaga));
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_decpaga integer;
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_ggcalend varchar(255);

CREATE TABLE IF NOT EXISTS tabtpbf (codditt varchar(12), tb_codtpbf integer, PRIMARY KEY (codditt, tb_codtpbf));

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_alffat varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_annfat numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_anno integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codagen integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codagen2 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codbanc integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_coddest integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codese integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codpaga integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_contfatt integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_conto integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datapag timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datdoc timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datfat timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_flfatt varchar(1);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numdoc integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numfat integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_scont1 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_scont2 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_scopag numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_scorpo varchar(1);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_serie varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tipobf integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tipork varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tiporkfat varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_ultagg timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_valuta integer;

CREATE TABLE IF NOT EXISTS testmagc (codditt varchar(12));
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_anno integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_numdoc integer;
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_serie varchar(255);
ALTER TABLE testmagc ADD COLUMN IF NOT EXISTS tm_tipork varchar(255);

-- Part 037 (CLDXXFLDO): the tables and columns that its SQL reads and writes. Types from the code;
-- shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;

CREATE TABLE IF NOT EXISTS leads (codditt varchar(12), le_codlead integer, PRIMARY KEY (codditt, le_codlead));
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_descr1 text;

CREATE TABLE IF NOT EXISTS movmag (codditt varchar(12), mm_tipork varchar(255), mm_anno integer, mm_serie varchar(255), mm_numdoc integer, mm_riga integer, PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga));
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_npanno numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_npnum integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_npriga numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_npserie varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_nptipo varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_oranno integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_ornum integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_orriga integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_orserie varchar(3);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_ortipo varchar(255);

CREATE TABLE IF NOT EXISTS movord (codditt varchar(12), mo_tipork varchar(255), mo_anno integer, mo_serie varchar(255), mo_numord integer, mo_riga integer, PRIMARY KEY (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga));
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_oaanno numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_oanum numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_oaserie varchar(3);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_oatipo varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_oqanno numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_oqnum numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_oqserie varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_oqtipo varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_oqvers numeric(18,6);

CREATE TABLE IF NOT EXISTS movprb (codditt varchar(12), mm_tipork varchar(255), mm_anno integer, mm_serie varchar(255), mm_numdoc integer, mm_riga integer, PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga));
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_oranno integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_ornum integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_orriga integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_orserie varchar(3);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_ortipo varchar(255);

CREATE TABLE IF NOT EXISTS prinot (codditt varchar(12));
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_alfpar varchar(255);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_annpar integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_causale integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_conto integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_datreg timestamp;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_numpar integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_numreg integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_riga integer;

CREATE TABLE IF NOT EXISTS scaden (codditt varchar(12));
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_alfpar varchar(255);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_annpar integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_codpaga integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_conto integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_datreg timestamp;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_datsca timestamp;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_dtsaldato timestamp;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_numpar integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_numrata integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_numreg integer;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_rgsaldato integer;

CREATE TABLE IF NOT EXISTS tabcauc (tb_codcauc integer, PRIMARY KEY (tb_codcauc));
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_descauc text;

CREATE TABLE IF NOT EXISTS tabmaga (codditt varchar(12), tb_codmaga integer, PRIMARY KEY (codditt, tb_codmaga));
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_desmaga text;

CREATE TABLE IF NOT EXISTS tabpaga (tb_codpaga integer, PRIMARY KEY (tb_codpaga));
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_despaga text;

CREATE TABLE IF NOT EXISTS tabtpbf (codditt varchar(12), tb_codtpbf integer, PRIMARY KEY (codditt, tb_codtpbf));
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS tb_destpbf text;
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS tb_przbol numeric(18,6);

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_alffat varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_alfpar varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_annfat numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_annpar integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_conto integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datdoc timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_magaz integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numfat integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numpar integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_scorpo varchar(1);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tipobf integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tiporkfat varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_valuta integer;

CREATE TABLE IF NOT EXISTS testoff (codditt varchar(12), td_tipork varchar(255), td_anno integer, td_serie varchar(255), td_numord integer, td_vers integer, PRIMARY KEY (codditt, td_tipork, td_anno, td_serie, td_numord, td_vers));
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_anno integer;
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_codlead integer;
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_conto integer;
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_datord timestamp;
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_numord integer;
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_scorpo varchar(1);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_serie varchar(255);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_tipobf integer;
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_tipork varchar(255);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_valuta integer;
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_vers integer;

CREATE TABLE IF NOT EXISTS testord (codditt varchar(12), td_tipork varchar(255), td_anno integer, td_serie varchar(255), td_numord integer, PRIMARY KEY (codditt, td_tipork, td_anno, td_serie, td_numord));
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_codlead integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_conto integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_datord timestamp;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_magaz integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_scorpo varchar(1);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_tipobf integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_valuta integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_vers integer;

CREATE TABLE IF NOT EXISTS testprb (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_conto integer;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_datdoc timestamp;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_magaz integer;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_tipobf integer;

CREATE TABLE IF NOT EXISTS ttfldolin (codditt varchar(12));
ALTER TABLE ttfldolin ADD COLUMN IF NOT EXISTS instid integer;
ALTER TABLE ttfldolin ADD COLUMN IF NOT EXISTS ttl_attrib numeric(18,6);
ALTER TABLE ttfldolin ADD COLUMN IF NOT EXISTS ttl_nodoidl numeric(18,6);
ALTER TABLE ttfldolin ADD COLUMN IF NOT EXISTS ttl_nodoidr numeric(18,6);

CREATE TABLE IF NOT EXISTS ttfldonod (codditt varchar(12));
ALTER TABLE ttfldonod ADD COLUMN IF NOT EXISTS instid integer;
ALTER TABLE ttfldonod ADD COLUMN IF NOT EXISTS ttn_alfpar varchar(255);
ALTER TABLE ttfldonod ADD COLUMN IF NOT EXISTS ttn_anno integer;
ALTER TABLE ttfldonod ADD COLUMN IF NOT EXISTS ttn_annpar integer;
ALTER TABLE ttfldonod ADD COLUMN IF NOT EXISTS ttn_attrib numeric(18,6);
ALTER TABLE ttfldonod ADD COLUMN IF NOT EXISTS ttn_conto integer;
ALTER TABLE ttfldonod ADD COLUMN IF NOT EXISTS ttn_datreg timestamp;
ALTER TABLE ttfldonod ADD COLUMN IF NOT EXISTS ttn_desconto varchar(255);
ALTER TABLE ttfldonod ADD COLUMN IF NOT EXISTS ttn_livello integer;
ALTER TABLE ttfldonod ADD COLUMN IF NOT EXISTS ttn_nodoid integer;
ALTER TABLE ttfldonod ADD COLUMN IF NOT EXISTS ttn_note varchar(255);
ALTER TABLE ttfldonod ADD COLUMN IF NOT EXISTS ttn_numero integer;
ALTER TABLE ttfldonod ADD COLUMN IF NOT EXISTS ttn_numpar integer;
ALTER TABLE ttfldonod ADD COLUMN IF NOT EXISTS ttn_numrata integer;
ALTER TABLE ttfldonod ADD COLUMN IF NOT EXISTS ttn_numreg integer;
ALTER TABLE ttfldonod ADD COLUMN IF NOT EXISTS ttn_order integer;
ALTER TABLE ttfldonod ADD COLUMN IF NOT EXISTS ttn_rigareg integer;
ALTER TABLE ttfldonod ADD COLUMN IF NOT EXISTS ttn_serie varchar(3);
ALTER TABLE ttfldonod ADD COLUMN IF NOT EXISTS ttn_tipoogg integer;
ALTER TABLE ttfldonod ADD COLUMN IF NOT EXISTS ttn_tipork varchar(3);

-- Part 005 (CLD__FLDO): the tables and columns that its SQL reads and writes. Types from the code;
-- shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS analotti (codditt varchar(12), alo_codart varchar(255), alo_lotto integer, PRIMARY KEY (codditt, alo_codart, alo_lotto));
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_codart varchar(255);
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_lotto integer;
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS artfasi (codditt varchar(12), af_codart varchar(255), af_fase integer, PRIMARY KEY (codditt, af_codart, af_fase));
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_codart varchar(255);
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_fase integer;
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS campi (cb_descampo varchar(50));
ALTER TABLE campi ADD COLUMN IF NOT EXISTS cb_descampo varchar(50);
ALTER TABLE campi ADD COLUMN IF NOT EXISTS cb_nomcampo varchar(50);
ALTER TABLE campi ADD COLUMN IF NOT EXISTS cb_nomtab varchar(255);
ALTER TABLE campi ADD COLUMN IF NOT EXISTS cb_tipocampo integer;
ALTER TABLE campi ADD COLUMN IF NOT EXISTS tm_numdoc integer;

CREATE TABLE IF NOT EXISTS commess (codditt varchar(12), co_comme numeric(18,6), PRIMARY KEY (codditt, co_comme));
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_comme numeric(18,6);
ALTER TABLE commess ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS destdiv (codditt varchar(12), dd_conto integer, dd_coddest integer, PRIMARY KEY (codditt, dd_conto, dd_coddest));
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_coddest integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_conto integer;

CREATE TABLE IF NOT EXISTS leads (codditt varchar(12), le_codlead integer, PRIMARY KEY (codditt, le_codlead));
ALTER TABLE leads ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codlead integer;

CREATE TABLE IF NOT EXISTS movmag (codditt varchar(12), mm_tipork varchar(255), mm_anno integer, mm_serie varchar(255), mm_numdoc integer, mm_riga integer, PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga));
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_anno integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_causale integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codart varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codcena integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codcfam varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codiva integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_commeca integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_controp integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_fase integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_lotto integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_magaz integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_magaz2 integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_numdoc integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_serie varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_tipork varchar(255);

CREATE TABLE IF NOT EXISTS movoff (codditt varchar(12), mo_tipork varchar(50), mo_anno integer, mo_serie varchar(255), mo_numord integer, mo_vers integer, mo_riga integer, PRIMARY KEY (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_vers, mo_riga));
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_anno integer;
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_codart varchar(50);
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_codcfam varchar(255);
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_codiva integer;
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_fase numeric(18,6);
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_numord integer;
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_serie varchar(255);
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_tipork varchar(50);
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_vers integer;

CREATE TABLE IF NOT EXISTS movord (codditt varchar(12), mo_tipork varchar(255), mo_anno integer, mo_serie varchar(255), mo_numord integer, mo_riga integer, PRIMARY KEY (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga));
ALTER TABLE movord ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_anno integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_codart varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_codcena numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_codcfam varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_codiva integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_commeca integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_controp numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_fase numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_lotto numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_magaz integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_magaz2 integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_numord integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_serie varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_tipork varchar(255);

CREATE TABLE IF NOT EXISTS movprb (codditt varchar(12), mm_tipork varchar(255), mm_anno integer, mm_serie varchar(255), mm_numdoc integer, mm_riga integer, PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga));
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_anno integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_causale integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_codart varchar(255);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_codcena integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_codcfam varchar(255);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_codiva integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_commeca integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_controp integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_fase integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_lotto integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_magaz integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_magaz2 integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_numdoc integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_serie varchar(255);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_tipork varchar(255);

CREATE TABLE IF NOT EXISTS tabbanc (codditt varchar(12), tb_codbanc integer, PRIMARY KEY (codditt, tb_codbanc));
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_codbanc integer;

CREATE TABLE IF NOT EXISTS tabcage (codditt varchar(12), tb_codcage integer, PRIMARY KEY (codditt, tb_codcage));
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_codcage integer;

CREATE TABLE IF NOT EXISTS tabcauc (tb_codcauc integer, PRIMARY KEY (tb_codcauc));
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_codcauc integer;

CREATE TABLE IF NOT EXISTS tabcaum (tb_codcaum integer, PRIMARY KEY (tb_codcaum));
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_codcaum integer;

CREATE TABLE IF NOT EXISTS tabcena (codditt varchar(12), tb_codcena integer, PRIMARY KEY (codditt, tb_codcena));
ALTER TABLE tabcena ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabcena ADD COLUMN IF NOT EXISTS tb_codcena integer;

CREATE TABLE IF NOT EXISTS tabcfam (codditt varchar(12), tb_codcfam varchar(255), PRIMARY KEY (codditt, tb_codcfam));
ALTER TABLE tabcfam ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabcfam ADD COLUMN IF NOT EXISTS tb_codcfam varchar(255);

CREATE TABLE IF NOT EXISTS tabciva (tb_codciva integer, PRIMARY KEY (tb_codciva));
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_codciva integer;

CREATE TABLE IF NOT EXISTS tabcove (codditt varchar(12), tb_codcove integer, PRIMARY KEY (codditt, tb_codcove));
ALTER TABLE tabcove ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabcove ADD COLUMN IF NOT EXISTS tb_codcove integer;

CREATE TABLE IF NOT EXISTS tabmaga (codditt varchar(12), tb_codmaga integer, PRIMARY KEY (codditt, tb_codmaga));
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_codmaga integer;
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_desmaga text;

CREATE TABLE IF NOT EXISTS tabpaga (tb_codpaga integer, PRIMARY KEY (tb_codpaga));
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_codpaga integer;

CREATE TABLE IF NOT EXISTS tabtpbf (codditt varchar(12), tb_codtpbf integer, PRIMARY KEY (codditt, tb_codtpbf));
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS tb_codtpbf integer;

CREATE TABLE IF NOT EXISTS tabvalu (tb_codvalu numeric(18,6), PRIMARY KEY (tb_codvalu));
ALTER TABLE tabvalu ADD COLUMN IF NOT EXISTS tb_codvalu numeric(18,6);

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_abi integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_anno integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_banc1 varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_banc2 varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_cab integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_cambio numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_causale numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codagen integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_coddest integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_coddest2 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codese integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codpaga integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_contfatt integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_conto integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_controp integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datdoc timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datpar timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_flevas varchar(1);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_listino integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_magaz integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_magaz2 integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_magimp integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_note text;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numdoc integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numpar integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_opnome varchar(50);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_riferim numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_scont1 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_scont2 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_scopag numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_serie varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tipobf integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tipork varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totdoc numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totdocv numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_valuta integer;

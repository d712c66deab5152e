-- Part 005 (CLD__FLDO): the tables and columns that its SQL reads and writes. Types from the code;
-- shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 varchar(50);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS analotti (codditt varchar(12));
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_codart varchar(50);
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_lotto numeric(18,6);
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS artfasi (codditt varchar(12));
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_codart varchar(50);
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_fase numeric(18,6);
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(50);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS campi (cb_descampo varchar(50));
ALTER TABLE campi ADD COLUMN IF NOT EXISTS cb_descampo varchar(50);
ALTER TABLE campi ADD COLUMN IF NOT EXISTS cb_nomcampo varchar(50);
ALTER TABLE campi ADD COLUMN IF NOT EXISTS cb_nomtab varchar(50);
ALTER TABLE campi ADD COLUMN IF NOT EXISTS cb_tipocampo integer;
ALTER TABLE campi ADD COLUMN IF NOT EXISTS tm_numdoc integer;

CREATE TABLE IF NOT EXISTS commess (codditt varchar(12));
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_comme numeric(18,6);
ALTER TABLE commess ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS destdiv (codditt varchar(12));
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_coddest numeric(18,6);
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_conto numeric(18,6);

CREATE TABLE IF NOT EXISTS leads (codditt varchar(12));
ALTER TABLE leads ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codlead numeric(18,6);

CREATE TABLE IF NOT EXISTS movmag (codditt varchar(12));
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_anno numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_causale numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codart varchar(50);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codcena numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codcfam numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codiva numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_commeca numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_controp numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_fase numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_lotto numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_magaz numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_magaz2 numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_numdoc numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_serie varchar(50);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_tipork varchar(50);

CREATE TABLE IF NOT EXISTS movoff (codditt varchar(12));
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_anno numeric(18,6);
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_codart varchar(50);
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_codcfam numeric(18,6);
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_codiva numeric(18,6);
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_fase numeric(18,6);
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_numord numeric(18,6);
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_serie varchar(50);
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_tipork varchar(50);
ALTER TABLE movoff ADD COLUMN IF NOT EXISTS mo_vers numeric(18,6);

CREATE TABLE IF NOT EXISTS movord (codditt varchar(12));
ALTER TABLE movord ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_anno numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_codart varchar(50);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_codcena numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_codcfam numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_codiva numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_commeca numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_controp numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_fase numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_lotto numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_magaz numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_magaz2 numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_numord numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_serie varchar(50);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_tipork varchar(50);

CREATE TABLE IF NOT EXISTS movprb (codditt varchar(12));
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_anno numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_causale numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_codart varchar(50);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_codcena numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_codcfam numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_codiva numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_commeca numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_controp numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_fase numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_lotto numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_magaz numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_magaz2 numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_numdoc numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_serie varchar(50);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_tipork varchar(50);

CREATE TABLE IF NOT EXISTS tabbanc (codditt varchar(12), tb_codbanc numeric(18,6), PRIMARY KEY (codditt, tb_codbanc));
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_codbanc numeric(18,6);

CREATE TABLE IF NOT EXISTS tabcage (codditt varchar(12), tb_codcage numeric(18,6), PRIMARY KEY (codditt, tb_codcage));
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabcage ADD COLUMN IF NOT EXISTS tb_codcage numeric(18,6);

CREATE TABLE IF NOT EXISTS tabcauc (tb_codcauc numeric(18,6), PRIMARY KEY (tb_codcauc));
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_codcauc numeric(18,6);

CREATE TABLE IF NOT EXISTS tabcaum (tb_codcaum numeric(18,6), PRIMARY KEY (tb_codcaum));
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_codcaum numeric(18,6);

CREATE TABLE IF NOT EXISTS tabcena (codditt varchar(12), tb_codcena numeric(18,6), PRIMARY KEY (codditt, tb_codcena));
ALTER TABLE tabcena ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabcena ADD COLUMN IF NOT EXISTS tb_codcena numeric(18,6);

CREATE TABLE IF NOT EXISTS tabcfam (codditt varchar(12), tb_codcfam numeric(18,6), PRIMARY KEY (codditt, tb_codcfam));
ALTER TABLE tabcfam ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabcfam ADD COLUMN IF NOT EXISTS tb_codcfam numeric(18,6);

CREATE TABLE IF NOT EXISTS tabciva (tb_codciva numeric(18,6), PRIMARY KEY (tb_codciva));
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_codciva numeric(18,6);

CREATE TABLE IF NOT EXISTS tabcove (codditt varchar(12), tb_codcove numeric(18,6), PRIMARY KEY (codditt, tb_codcove));
ALTER TABLE tabcove ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabcove ADD COLUMN IF NOT EXISTS tb_codcove numeric(18,6);

CREATE TABLE IF NOT EXISTS tabmaga (codditt varchar(12), tb_codmaga numeric(18,6), PRIMARY KEY (codditt, tb_codmaga));
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_codmaga numeric(18,6);
ALTER TABLE tabmaga ADD COLUMN IF NOT EXISTS tb_desmaga varchar(50);

CREATE TABLE IF NOT EXISTS tabpaga (tb_codpaga numeric(18,6), PRIMARY KEY (tb_codpaga));
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_codpaga numeric(18,6);

CREATE TABLE IF NOT EXISTS tabtpbf (codditt varchar(12), tb_codtpbf numeric(18,6), PRIMARY KEY (codditt, tb_codtpbf));
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS tb_codtpbf numeric(18,6);

CREATE TABLE IF NOT EXISTS tabvalu (tb_codvalu numeric(18,6), PRIMARY KEY (tb_codvalu));
ALTER TABLE tabvalu ADD COLUMN IF NOT EXISTS tb_codvalu numeric(18,6);

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_abi numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_anno numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_banc1 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_banc2 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_cab numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_cambio numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_causale numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codagen numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_coddest numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_coddest2 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codese numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codpaga numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_contfatt numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_conto numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_controp numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datdoc timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datpar timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_flevas numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_listino numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_magaz numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_magaz2 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_magimp numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_note varchar(50);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numdoc integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numpar numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_opnome varchar(50);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_riferim numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_scont1 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_scont2 numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_scopag numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_serie varchar(50);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tipobf varchar(50);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tipork varchar(50);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totdoc numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totdocv numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_valuta numeric(18,6);

-- Part 018 (CLDCSFACA): the tables and columns that its SQL reads and writes. Types from the code;
-- shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_desint text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_note text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS gefadi (codditt varchar(12));
ALTER TABLE gefadi ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE gefadi ADD COLUMN IF NOT EXISTS fd_anno numeric(18,6);
ALTER TABLE gefadi ADD COLUMN IF NOT EXISTS fd_conto numeric(18,6);
ALTER TABLE gefadi ADD COLUMN IF NOT EXISTS fd_datdoc timestamp;
ALTER TABLE gefadi ADD COLUMN IF NOT EXISTS fd_descr varchar(50);
ALTER TABLE gefadi ADD COLUMN IF NOT EXISTS fd_flsel varchar(50);
ALTER TABLE gefadi ADD COLUMN IF NOT EXISTS fd_numdoc numeric(18,6);
ALTER TABLE gefadi ADD COLUMN IF NOT EXISTS fd_serie varchar(50);
ALTER TABLE gefadi ADD COLUMN IF NOT EXISTS fd_tipo integer;
ALTER TABLE gefadi ADD COLUMN IF NOT EXISTS fd_tipork varchar(50);
ALTER TABLE gefadi ADD COLUMN IF NOT EXISTS fd_totdoc numeric(18,6);
ALTER TABLE gefadi ADD COLUMN IF NOT EXISTS instid integer;

CREATE TABLE IF NOT EXISTS keymag (codditt varchar(12), km_tipork varchar(255), km_anno integer, km_serie varchar(255), km_numdoc integer, km_riga integer, PRIMARY KEY (codditt, km_tipork, km_anno, km_serie, km_numdoc, km_riga));
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_anno integer;
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_magaz integer;
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_numdoc integer;
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_riga integer;
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_serie varchar(255);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_tipork varchar(255);

CREATE TABLE IF NOT EXISTS listsel (codditt varchar(12), lse_codlsel integer, lse_conto integer, PRIMARY KEY (codditt, lse_codlsel, lse_conto));
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS lse_codlsel integer;
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS lse_conto integer;
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS nnc_codnntc numeric(18,6);
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS nnc_conto integer;
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS nnc_durata numeric(18,6);
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS nnc_numcontr integer;
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS nnr_datadec timestamp;
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS nnr_datascad timestamp;
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS nnr_dtfcultf timestamp;
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS nnr_periodfc varchar(50);
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS nnr_rinnid integer;
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS nnr_statusp varchar(50);

CREATE TABLE IF NOT EXISTS movmag (codditt varchar(12), mm_tipork varchar(255), mm_anno integer, mm_serie varchar(255), mm_numdoc integer, mm_riga integer, PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga));
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_anno integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_magaz integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_numdoc integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_riga integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_serie varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_stasino varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_tipork varchar(255);

CREATE TABLE IF NOT EXISTS tablsel (codditt varchar(12), tb_codlsel integer, PRIMARY KEY (codditt, tb_codlsel));
ALTER TABLE tablsel ADD COLUMN IF NOT EXISTS tb_codlsel integer;

CREATE TABLE IF NOT EXISTS tabnntc (codditt varchar(12), tb_codnntc numeric(18,6), PRIMARY KEY (codditt, tb_codnntc));
ALTER TABLE tabnntc ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabnntc ADD COLUMN IF NOT EXISTS tb_codnntc numeric(18,6);

CREATE TABLE IF NOT EXISTS tabpaga (tb_codpaga integer, PRIMARY KEY (tb_codpaga));
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_codpaga integer;

CREATE TABLE IF NOT EXISTS tabpeca (tb_codpeca integer, PRIMARY KEY (tb_codpeca));
ALTER TABLE tabpeca ADD COLUMN IF NOT EXISTS tb_codpeca integer;

CREATE TABLE IF NOT EXISTS tabstag (codditt varchar(12), tb_codstag integer, PRIMARY KEY (codditt, tb_codstag));
ALTER TABLE tabstag ADD COLUMN IF NOT EXISTS tb_codstag integer;

CREATE TABLE IF NOT EXISTS tabtpbf (codditt varchar(12), tb_codtpbf integer, PRIMARY KEY (codditt, tb_codtpbf));
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS tb_codtpbf integer;
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS tb_destpbf text;
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS tb_tcaumag integer;
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS tb_tmagazz integer;

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_anno integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numcontr numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numdoc integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_rinnid numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_serie varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tipork varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totdoc numeric(18,6);

-- Part 018 (CLDCSFACA): the tables and columns that its SQL reads and writes. Types from the code;
-- shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(50);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr varchar(50);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_desint varchar(50);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_note varchar(50);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS gefadi (codditt varchar(12));
ALTER TABLE gefadi ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE gefadi ADD COLUMN IF NOT EXISTS fd_anno varchar(50);
ALTER TABLE gefadi ADD COLUMN IF NOT EXISTS fd_conto numeric(18,6);
ALTER TABLE gefadi ADD COLUMN IF NOT EXISTS fd_datdoc timestamp;
ALTER TABLE gefadi ADD COLUMN IF NOT EXISTS fd_descr varchar(50);
ALTER TABLE gefadi ADD COLUMN IF NOT EXISTS fd_flsel varchar(50);
ALTER TABLE gefadi ADD COLUMN IF NOT EXISTS fd_numdoc varchar(50);
ALTER TABLE gefadi ADD COLUMN IF NOT EXISTS fd_serie varchar(50);
ALTER TABLE gefadi ADD COLUMN IF NOT EXISTS fd_tipo integer;
ALTER TABLE gefadi ADD COLUMN IF NOT EXISTS fd_tipork varchar(50);
ALTER TABLE gefadi ADD COLUMN IF NOT EXISTS fd_totdoc numeric(18,6);
ALTER TABLE gefadi ADD COLUMN IF NOT EXISTS instid integer;

CREATE TABLE IF NOT EXISTS keymag (codditt varchar(12));
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_anno numeric(18,6);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_magaz numeric(18,6);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_numdoc numeric(18,6);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_riga numeric(18,6);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_serie varchar(50);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_tipork varchar(50);

CREATE TABLE IF NOT EXISTS listsel (lse_codlsel integer);
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS lse_codlsel integer;
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS lse_conto numeric(18,6);
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS nnc_codnntc numeric(18,6);
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS nnc_conto varchar(50);
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS nnc_durata numeric(18,6);
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS nnc_numcontr numeric(18,6);
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS nnr_datadec timestamp;
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS nnr_datascad timestamp;
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS nnr_dtfcultf timestamp;
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS nnr_periodfc varchar(50);
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS nnr_rinnid varchar(50);
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS nnr_statusp varchar(50);

CREATE TABLE IF NOT EXISTS movmag (codditt varchar(12));
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_anno numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_magaz numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_numdoc numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_riga numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_serie varchar(50);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_stasino varchar(50);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_tipork varchar(50);

CREATE TABLE IF NOT EXISTS tablsel (tb_codlsel integer, PRIMARY KEY (tb_codlsel));
ALTER TABLE tablsel ADD COLUMN IF NOT EXISTS tb_codlsel integer;

CREATE TABLE IF NOT EXISTS tabnntc (codditt varchar(12), tb_codnntc numeric(18,6), PRIMARY KEY (codditt, tb_codnntc));
ALTER TABLE tabnntc ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabnntc ADD COLUMN IF NOT EXISTS tb_codnntc numeric(18,6);

CREATE TABLE IF NOT EXISTS tabpaga (tb_codpaga numeric(18,6), PRIMARY KEY (tb_codpaga));
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_codpaga numeric(18,6);

CREATE TABLE IF NOT EXISTS tabpeca (tb_codpeca integer, PRIMARY KEY (tb_codpeca));
ALTER TABLE tabpeca ADD COLUMN IF NOT EXISTS tb_codpeca integer;

CREATE TABLE IF NOT EXISTS tabstag (tb_codstag numeric(18,6), PRIMARY KEY (tb_codstag));
ALTER TABLE tabstag ADD COLUMN IF NOT EXISTS tb_codstag numeric(18,6);

CREATE TABLE IF NOT EXISTS tabtpbf (tb_codtpbf numeric(18,6), PRIMARY KEY (tb_codtpbf));
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS tb_codtpbf numeric(18,6);
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS tb_destpbf varchar(50);
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS tb_tcaumag integer;
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS tb_tmagazz integer;

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS an_descr1 text;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS fd_anno varchar(50);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS fd_conto numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS fd_datdoc timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS fd_descr varchar(50);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS fd_flsel varchar(50);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS fd_numdoc varchar(50);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS fd_serie varchar(50);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS fd_tipo integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS fd_tipork varchar(50);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS fd_totdoc numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS nnc_conto varchar(50);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_anno numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numcontr numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_numdoc integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_rinnid numeric(18,6);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_serie varchar(50);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tipork varchar(50);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_totdoc numeric(18,6);

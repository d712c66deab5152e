-- Part 030 (CLDMGRGCL): the tables and columns that its SQL reads and writes. Types from the code;
-- shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));

CREATE TABLE IF NOT EXISTS keymag (codditt varchar(12), km_tipork varchar(255), km_anno integer, km_serie varchar(255), km_numdoc integer, km_riga integer, PRIMARY KEY (codditt, km_tipork, km_anno, km_serie, km_numdoc, km_riga));
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_carscar numeric(18,6);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_causale numeric(18,6);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_magaz integer;

CREATE TABLE IF NOT EXISTS movmag (codditt varchar(12), mm_tipork varchar(255), mm_anno integer, mm_serie varchar(255), mm_numdoc integer, mm_riga integer, PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga));
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_clanno integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_clnum integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_clriga integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_clserie varchar(3);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_cltipo varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_pranno numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_prnum numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_prriga numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_prserie varchar(50);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_prtipo varchar(50);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_quant numeric(18,6);

CREATE TABLE IF NOT EXISTS tabcaum (tb_codcaum integer, PRIMARY KEY (tb_codcaum));

CREATE TABLE IF NOT EXISTS tabmaga (codditt varchar(12), tb_codmaga integer, PRIMARY KEY (codditt, tb_codmaga));

CREATE TABLE IF NOT EXISTS tabtpbf (codditt varchar(12), tb_codtpbf integer, PRIMARY KEY (codditt, tb_codtpbf));

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_tipobf integer;

CREATE TABLE IF NOT EXISTS ttstrcl (codditt varchar(12));
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS instid integer;
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_anno integer;
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_clanno numeric(18,6);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_clnum numeric(18,6);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_clriga numeric(18,6);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_clserie varchar(3);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_cltipo numeric(18,6);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_codart varchar(50);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_codartcar varchar(50);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_colli numeric(18,6);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_contosaldo varchar(1);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_desartcar varchar(255);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_descaum varchar(255);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_descr varchar(255);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_desint varchar(255);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_destpbf varchar(255);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_kmaammgg numeric(18,6);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_kmcausale numeric(18,6);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_kmmagaz numeric(18,6);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_note varchar(255);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_numdoc integer;
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_pranno numeric(18,6);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_prnum numeric(18,6);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_prriga numeric(18,6);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_prserie varchar(3);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_prtipo numeric(18,6);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_qtaartcar numeric(18,6);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_quant numeric(18,6);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_riga integer;
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_serie varchar(3);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_tipork varchar(3);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_tmriferim numeric(18,6);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_ump varchar(50);
ALTER TABLE ttstrcl ADD COLUMN IF NOT EXISTS kk_unmis varchar(50);

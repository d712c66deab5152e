-- Part 307 (CLDCICENA, the data class of the cost centres of 050): the tables and columns that its
-- SQL reads and writes. Shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS tabcena (codditt varchar(12), tb_codcena integer, PRIMARY KEY (codditt, tb_codcena));
ALTER TABLE tabcena ADD COLUMN IF NOT EXISTS tb_descena text;
ALTER TABLE tabcena ADD COLUMN IF NOT EXISTS tb_codsett integer;
ALTER TABLE tabcena ADD COLUMN IF NOT EXISTS tb_tipripa varchar(1);
ALTER TABLE tabcena ADD COLUMN IF NOT EXISTS tb_contoripa integer;
ALTER TABLE tabcena ADD COLUMN IF NOT EXISTS tb_mastroripa integer;
ALTER TABLE tabcena ADD COLUMN IF NOT EXISTS tb_coddivi integer;
ALTER TABLE tabcena ADD COLUMN IF NOT EXISTS tb_codstab integer;
ALTER TABLE tabcena ADD COLUMN IF NOT EXISTS tb_coddica varchar(255);
ALTER TABLE tabcena ADD COLUMN IF NOT EXISTS tb_coddicv varchar(255);
ALTER TABLE tabcena ADD COLUMN IF NOT EXISTS tb_codtcdc integer;

CREATE TABLE IF NOT EXISTS ripcena (codditt varchar(12), rc_codcena integer, rc_codcena2 integer, rc_codcfam varchar(255), rc_codart varchar(255),
  PRIMARY KEY (codditt, rc_codcena, rc_codcena2, rc_codcfam, rc_codart));

CREATE TABLE IF NOT EXISTS tabsett (codditt varchar(12), tb_codsett integer, PRIMARY KEY (codditt, tb_codsett));
ALTER TABLE tabsett ADD COLUMN IF NOT EXISTS tb_dessett text;

CREATE TABLE IF NOT EXISTS anagca (codditt varchar(12));
ALTER TABLE anagca ADD COLUMN IF NOT EXISTS ac_conto integer;
ALTER TABLE anagca ADD COLUMN IF NOT EXISTS ac_descr1 text;

CREATE TABLE IF NOT EXISTS tabmaca (codditt varchar(12), tb_codmaca numeric(18,6), PRIMARY KEY (codditt, tb_codmaca));
ALTER TABLE tabmaca ADD COLUMN IF NOT EXISTS tb_desmaca varchar(50);

CREATE TABLE IF NOT EXISTS tabdivi (codditt varchar(12), tb_coddivi integer, PRIMARY KEY (codditt, tb_coddivi));
ALTER TABLE tabdivi ADD COLUMN IF NOT EXISTS tb_desdivi varchar(50);

CREATE TABLE IF NOT EXISTS tabstab (codditt varchar(12), tb_codstab integer, PRIMARY KEY (codditt, tb_codstab));
ALTER TABLE tabstab ADD COLUMN IF NOT EXISTS tb_desstab varchar(50);

CREATE TABLE IF NOT EXISTS tabdica (tb_coddica varchar(255), PRIMARY KEY (tb_coddica));
ALTER TABLE tabdica ADD COLUMN IF NOT EXISTS tb_desdica text;
ALTER TABLE tabdica ADD COLUMN IF NOT EXISTS tb_applicaa varchar(1);
ALTER TABLE tabdica ADD COLUMN IF NOT EXISTS tb_liv integer;

CREATE TABLE IF NOT EXISTS tabdicv (codditt varchar(12), tb_coddicv varchar(255), PRIMARY KEY (codditt, tb_coddicv));
ALTER TABLE tabdicv ADD COLUMN IF NOT EXISTS tb_coddica varchar(255);
ALTER TABLE tabdicv ADD COLUMN IF NOT EXISTS tb_desdicv text;

CREATE TABLE IF NOT EXISTS tabtcdc (tb_codtcdc integer, PRIMARY KEY (tb_codtcdc));
ALTER TABLE tabtcdc ADD COLUMN IF NOT EXISTS tb_destcdc text;

CREATE TABLE IF NOT EXISTS tabcfam (codditt varchar(12), tb_codcfam varchar(255), PRIMARY KEY (codditt, tb_codcfam));
ALTER TABLE tabcfam ADD COLUMN IF NOT EXISTS tb_descfam text;

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr text;

CREATE TABLE IF NOT EXISTS priana (codditt varchar(12));
ALTER TABLE priana ADD COLUMN IF NOT EXISTS pa_codcena numeric(18,6);
CREATE TABLE IF NOT EXISTS priana2 (codditt varchar(12));
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_codcena integer;
CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_codcena integer;
CREATE TABLE IF NOT EXISTS movmag (codditt varchar(12), mm_tipork varchar(255), mm_anno integer, mm_serie varchar(255), mm_numdoc integer, mm_riga integer, PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga));
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codcena integer;
CREATE TABLE IF NOT EXISTS testord (codditt varchar(12), td_tipork varchar(255), td_anno integer, td_serie varchar(255), td_numord integer, PRIMARY KEY (codditt, td_tipork, td_anno, td_serie, td_numord));
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_codcena integer;
CREATE TABLE IF NOT EXISTS movord (codditt varchar(12), mo_tipork varchar(255), mo_anno integer, mo_serie varchar(255), mo_numord integer, mo_riga integer, PRIMARY KEY (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga));
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_codcena numeric(18,6);

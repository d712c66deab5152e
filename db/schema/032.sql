-- Part 032 (CLDORCAOR): the tables and columns that its SQL reads and writes. Types from the code;
-- shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS assris (codditt varchar(12));
ALTER TABLE assris ADD COLUMN IF NOT EXISTS as_anno integer;
ALTER TABLE assris ADD COLUMN IF NOT EXISTS as_numord integer;
ALTER TABLE assris ADD COLUMN IF NOT EXISTS as_serie varchar(255);
ALTER TABLE assris ADD COLUMN IF NOT EXISTS as_tipork varchar(255);

CREATE TABLE IF NOT EXISTS attivit (codditt varchar(12));
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_anno integer;
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_numord integer;
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_serie varchar(255);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_tipork varchar(255);

CREATE TABLE IF NOT EXISTS keyord (codditt varchar(12), ko_tipork varchar(255), ko_anno integer, ko_serie varchar(255), ko_numord integer, ko_riga integer, PRIMARY KEY (codditt, ko_tipork, ko_anno, ko_serie, ko_numord, ko_riga));
ALTER TABLE keyord ADD COLUMN IF NOT EXISTS ko_anno integer;
ALTER TABLE keyord ADD COLUMN IF NOT EXISTS ko_numord integer;
ALTER TABLE keyord ADD COLUMN IF NOT EXISTS ko_serie varchar(255);
ALTER TABLE keyord ADD COLUMN IF NOT EXISTS ko_tipork varchar(255);

CREATE TABLE IF NOT EXISTS lavcent (codditt varchar(12));
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_oranno numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_orfase integer;
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_ornum numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_orriga numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_orserie varchar(255);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_ortipo varchar(255);

CREATE TABLE IF NOT EXISTS movmag (codditt varchar(12), mm_tipork varchar(255), mm_anno integer, mm_serie varchar(255), mm_numdoc integer, mm_riga integer, PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga));
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_coldisimp numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_commen integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_oranno integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_ornum integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_orriga integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_orserie varchar(3);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_ortipo varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_qtadisimp numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_salcon varchar(1);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_valdisimp numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_valdisimpv numeric(18,6);

CREATE TABLE IF NOT EXISTS movord (codditt varchar(12), mo_tipork varchar(255), mo_anno integer, mo_serie varchar(255), mo_numord integer, mo_riga integer, PRIMARY KEY (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga));

CREATE TABLE IF NOT EXISTS movords (codditt varchar(12));
ALTER TABLE movords ADD COLUMN IF NOT EXISTS mos_anno integer;
ALTER TABLE movords ADD COLUMN IF NOT EXISTS mos_numdoc integer;
ALTER TABLE movords ADD COLUMN IF NOT EXISTS mos_serie varchar(3);
ALTER TABLE movords ADD COLUMN IF NOT EXISTS mos_tipork varchar(3);

CREATE TABLE IF NOT EXISTS movordtc (codditt varchar(12));
ALTER TABLE movordtc ADD COLUMN IF NOT EXISTS mo_anno integer;
ALTER TABLE movordtc ADD COLUMN IF NOT EXISTS mo_numord integer;
ALTER TABLE movordtc ADD COLUMN IF NOT EXISTS mo_serie varchar(255);
ALTER TABLE movordtc ADD COLUMN IF NOT EXISTS mo_tipork varchar(255);

CREATE TABLE IF NOT EXISTS movprb (codditt varchar(12), mm_tipork varchar(255), mm_anno integer, mm_serie varchar(255), mm_numdoc integer, mm_riga integer, PRIMARY KEY (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga));
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_coldisimp numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_oranno integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_ornum integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_orriga integer;
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_orserie varchar(3);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_ortipo varchar(255);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_qtadisimp numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_salcon varchar(255);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_valdisimp numeric(18,6);
ALTER TABLE movprb ADD COLUMN IF NOT EXISTS mm_valdisimpv numeric(18,6);

CREATE TABLE IF NOT EXISTS reincpag (codditt varchar(12));
ALTER TABLE reincpag ADD COLUMN IF NOT EXISTS mmp_anno integer;
ALTER TABLE reincpag ADD COLUMN IF NOT EXISTS mmp_numdoc integer;
ALTER TABLE reincpag ADD COLUMN IF NOT EXISTS mmp_serie varchar(255);
ALTER TABLE reincpag ADD COLUMN IF NOT EXISTS mmp_tipork varchar(255);

CREATE TABLE IF NOT EXISTS tabtpbf (codditt varchar(12), tb_codtpbf integer, PRIMARY KEY (codditt, tb_codtpbf));
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS tb_flresocl varchar(255);

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_flfatt varchar(1);

CREATE TABLE IF NOT EXISTS testord (codditt varchar(12), td_tipork varchar(255), td_anno integer, td_serie varchar(255), td_numord integer, PRIMARY KEY (codditt, td_tipork, td_anno, td_serie, td_numord));
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_datord timestamp;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_flevas varchar(1);

CREATE TABLE IF NOT EXISTS testords (codditt varchar(12));
ALTER TABLE testords ADD COLUMN IF NOT EXISTS tds_anno integer;
ALTER TABLE testords ADD COLUMN IF NOT EXISTS tds_numdoc integer;
ALTER TABLE testords ADD COLUMN IF NOT EXISTS tds_serie varchar(3);
ALTER TABLE testords ADD COLUMN IF NOT EXISTS tds_tipork varchar(3);

-- Part 255 (CLDDBAVEX): the tables and columns that its SQL reads and writes, in their plainest
-- form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_stainv varchar(1);

CREATE TABLE IF NOT EXISTS artpro (codditt varchar(12), ap_codart varchar(255), ap_magaz integer, ap_fase integer, PRIMARY KEY (codditt, ap_codart, ap_magaz, ap_fase));
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_codart varchar(255);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_esist numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_fase integer;
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_magaz integer;

CREATE TABLE IF NOT EXISTS assris (codditt varchar(12));
ALTER TABLE assris ADD COLUMN IF NOT EXISTS as_anno integer;
ALTER TABLE assris ADD COLUMN IF NOT EXISTS as_codcent integer;
ALTER TABLE assris ADD COLUMN IF NOT EXISTS as_fase numeric(18,6);
ALTER TABLE assris ADD COLUMN IF NOT EXISTS as_numord integer;
ALTER TABLE assris ADD COLUMN IF NOT EXISTS as_riga numeric(18,6);
ALTER TABLE assris ADD COLUMN IF NOT EXISTS as_serie varchar(255);
ALTER TABLE assris ADD COLUMN IF NOT EXISTS as_tipork varchar(255);
ALTER TABLE assris ADD COLUMN IF NOT EXISTS as_unlav varchar(255);

CREATE TABLE IF NOT EXISTS attivit (codditt varchar(12));
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_anno integer;
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_coddb varchar(255);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_codlavo integer;
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_datcons timestamp;
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_dtminima timestamp;
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_fase integer;
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_flevas varchar(255);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_idproj numeric(18,6);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_note text;
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_numord integer;
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_prior numeric(18,6);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_qtaes numeric(18,6);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_qtapr numeric(18,6);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_relazsuc numeric(18,6);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_riga integer;
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_serie varchar(255);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_sufase numeric(18,6);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_suolprogr numeric(18,6);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_suriga numeric(18,6);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_tempattees numeric(18,6);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_tempattpr numeric(18,6);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_tempesees numeric(18,6);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_tempesepr numeric(18,6);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_terzista varchar(255);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_tipork varchar(255);

CREATE TABLE IF NOT EXISTS avlavp (codditt varchar(12));
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS at_codlavo integer;
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_anno integer;
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_barcode varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_causosp numeric(18,6);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_codart varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_codcent integer;
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_codcope integer;
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_codcopesup integer;
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_codlavo integer;
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_commeca numeric(18,6);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_desart text;
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_descent text;
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_descomm text;
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_descope text;
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_deslavo text;
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_dessubc text;
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_flattrezz varchar(1);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_flevas varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_flfinale varchar(1);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_modmat varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_note text;
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_numdoc integer;
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_oranno numeric(18,6);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_orfase integer;
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_ornum numeric(18,6);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_orriga numeric(18,6);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_orserie varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_ortipo varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_progr integer;
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_progrgrup integer;
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_qtaes numeric(18,6);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_qtaesdav numeric(18,6);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_qtaresi numeric(18,6);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_qtascart numeric(18,6);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_qtavers numeric(18,6);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_riga integer;
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_rigaa integer;
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_serie varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_start timestamp;
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_stato varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_stop timestamp;
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_subcommeca varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_tempese numeric(18,6);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_tempesees numeric(18,6);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_tempvers numeric(18,6);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_tipork varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_ump varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_unlav varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS mo_codart varchar(255);

CREATE TABLE IF NOT EXISTS commess (codditt varchar(12), co_comme numeric(18,6), PRIMARY KEY (codditt, co_comme));
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_comme numeric(18,6);
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_descr1 text;

CREATE TABLE IF NOT EXISTS lavcent (codditt varchar(12));
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_oranno numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_orfase integer;
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_ornum numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_orriga numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_orserie varchar(255);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_ortipo varchar(255);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_qtaes numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_start timestamp;

CREATE TABLE IF NOT EXISTS movord (codditt varchar(12), mo_tipork varchar(255), mo_anno integer, mo_serie varchar(255), mo_numord integer, mo_riga integer, PRIMARY KEY (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga));
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_anno integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_codart varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_commeca integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_datcons timestamp;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_fase numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_magaz integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_note text;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_numord integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_riga integer;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_serie varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_subcommeca varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_tipork varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_ump varchar(255);

CREATE TABLE IF NOT EXISTS subcomm (codditt varchar(12));
ALTER TABLE subcomm ADD COLUMN IF NOT EXISTS sco_commeca numeric(18,6);
ALTER TABLE subcomm ADD COLUMN IF NOT EXISTS sco_descr text;
ALTER TABLE subcomm ADD COLUMN IF NOT EXISTS sco_subcommeca varchar(255);

CREATE TABLE IF NOT EXISTS tabcent (codditt varchar(12), tb_codcent numeric(18,6), PRIMARY KEY (codditt, tb_codcent));
ALTER TABLE tabcent ADD COLUMN IF NOT EXISTS tb_descent text;

CREATE TABLE IF NOT EXISTS tablavo (codditt varchar(12), tb_codlavo numeric(18,6), PRIMARY KEY (codditt, tb_codlavo));
ALTER TABLE tablavo ADD COLUMN IF NOT EXISTS tb_deslavo text;

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12), tm_tipork varchar(255), tm_anno integer, tm_serie varchar(255), tm_numdoc integer, PRIMARY KEY (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc));

CREATE TABLE IF NOT EXISTS testord (codditt varchar(12), td_tipork varchar(255), td_anno integer, td_serie varchar(255), td_numord integer, PRIMARY KEY (codditt, td_tipork, td_anno, td_serie, td_numord));
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_anno integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_conto integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_numord integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_serie varchar(255);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_tipork varchar(255);

-- FRMDBTTA1 (the zoom on the work line) takes and frees its instance of this work table
-- (GetTblInstId / ResetTblInstId read and empty it by instid).
CREATE TABLE IF NOT EXISTS ttattzoom (codditt varchar(12), instid integer);

-- Part 255 (CLDDBAVEX): the tables and columns that its SQL reads and writes, in their plainest
-- form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_stainv varchar(255);

CREATE TABLE IF NOT EXISTS artpro (codditt varchar(12));
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_codart varchar(255);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_esist numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_fase numeric(18,6);
ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_magaz numeric(18,6);

CREATE TABLE IF NOT EXISTS assris (codditt varchar(12));
ALTER TABLE assris ADD COLUMN IF NOT EXISTS as_anno numeric(18,6);
ALTER TABLE assris ADD COLUMN IF NOT EXISTS as_codcent varchar(255);
ALTER TABLE assris ADD COLUMN IF NOT EXISTS as_fase numeric(18,6);
ALTER TABLE assris ADD COLUMN IF NOT EXISTS as_numord numeric(18,6);
ALTER TABLE assris ADD COLUMN IF NOT EXISTS as_riga numeric(18,6);
ALTER TABLE assris ADD COLUMN IF NOT EXISTS as_serie varchar(255);
ALTER TABLE assris ADD COLUMN IF NOT EXISTS as_tipork varchar(255);
ALTER TABLE assris ADD COLUMN IF NOT EXISTS as_unlav varchar(255);

CREATE TABLE IF NOT EXISTS attivit (codditt varchar(12));
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_anno numeric(18,6);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_coddb varchar(255);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_codlavo varchar(255);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_datcons timestamp;
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_dtminima timestamp;
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_fase numeric(18,6);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_flevas varchar(255);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_idproj numeric(18,6);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_note text;
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_numord numeric(18,6);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_prior numeric(18,6);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_qtaes numeric(18,6);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_qtapr numeric(18,6);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_relazsuc numeric(18,6);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_riga numeric(18,6);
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
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS at_codlavo varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_anno numeric(18,6);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_barcode varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_causosp numeric(18,6);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_codart varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_codcent varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_codcope numeric(18,6);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_codcopesup numeric(18,6);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_codlavo varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_commeca varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_desart text;
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_descent text;
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_descomm text;
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_descope text;
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_deslavo text;
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_dessubc text;
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_flattrezz varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_flevas varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_flfinale varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_modmat varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_note text;
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_numdoc numeric(18,6);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_oranno varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_orfase varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_ornum varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_orriga varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_orserie varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_ortipo varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_progr varchar(255);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_progrgrup numeric(18,6);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_qtaes numeric(18,6);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_qtaesdav numeric(18,6);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_qtaresi numeric(18,6);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_qtascart numeric(18,6);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_qtavers numeric(18,6);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_riga numeric(18,6);
ALTER TABLE avlavp ADD COLUMN IF NOT EXISTS lce_rigaa numeric(18,6);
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

CREATE TABLE IF NOT EXISTS commess (codditt varchar(12));
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_comme numeric(18,6);
ALTER TABLE commess ADD COLUMN IF NOT EXISTS co_descr1 text;

CREATE TABLE IF NOT EXISTS lavcent (codditt varchar(12));
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_oranno varchar(255);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_orfase varchar(255);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_ornum varchar(255);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_orriga varchar(255);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_orserie varchar(255);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_ortipo varchar(255);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_qtaes numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_start timestamp;

CREATE TABLE IF NOT EXISTS movord (codditt varchar(12));
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_anno numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_codart varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_commeca varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_datcons timestamp;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_fase numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_magaz numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_note text;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_numord numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_riga numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_serie varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_subcommeca varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_tipork varchar(255);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_ump varchar(255);

CREATE TABLE IF NOT EXISTS subcomm (codditt varchar(12));
ALTER TABLE subcomm ADD COLUMN IF NOT EXISTS sco_commeca numeric(18,6);
ALTER TABLE subcomm ADD COLUMN IF NOT EXISTS sco_descr text;
ALTER TABLE subcomm ADD COLUMN IF NOT EXISTS sco_subcommeca numeric(18,6);

CREATE TABLE IF NOT EXISTS tabcent (codditt varchar(12), tb_codcent numeric(18,6), PRIMARY KEY (codditt, tb_codcent));
ALTER TABLE tabcent ADD COLUMN IF NOT EXISTS tb_descent text;

CREATE TABLE IF NOT EXISTS tablavo (codditt varchar(12), tb_codlavo numeric(18,6), PRIMARY KEY (codditt, tb_codlavo));
ALTER TABLE tablavo ADD COLUMN IF NOT EXISTS tb_deslavo text;

CREATE TABLE IF NOT EXISTS testmag (codditt varchar(12));

CREATE TABLE IF NOT EXISTS testord (codditt varchar(12));
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_anno numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_conto numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_numord numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_serie varchar(255);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_tipork varchar(255);

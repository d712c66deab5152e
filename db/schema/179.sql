-- Part 179: the tables and columns that its SQL reads and writes, in their plainest form.
-- CLDREGTES: loyalty cards (refites), card types (tabrett), point promotions (tabrepr) and their links (relinkpt).

CREATE TABLE IF NOT EXISTS refites (codditt varchar(12), ret_codtes integer, PRIMARY KEY (codditt, ret_codtes));
ALTER TABLE refites ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE refites ADD COLUMN IF NOT EXISTS ret_codtes integer;
ALTER TABLE refites ADD COLUMN IF NOT EXISTS ret_destes varchar(50);
ALTER TABLE refites ADD COLUMN IF NOT EXISTS ret_barcode varchar(50);
ALTER TABLE refites ADD COLUMN IF NOT EXISTS ret_intest varchar(50);
ALTER TABLE refites ADD COLUMN IF NOT EXISTS ret_codrett integer;
ALTER TABLE refites ADD COLUMN IF NOT EXISTS ret_conto integer;
ALTER TABLE refites ADD COLUMN IF NOT EXISTS ret_dtscad timestamp;
ALTER TABLE refites ADD COLUMN IF NOT EXISTS ret_tescoll integer;
ALTER TABLE refites ADD COLUMN IF NOT EXISTS ret_pwd varchar(20);
ALTER TABLE refites ADD COLUMN IF NOT EXISTS ret_ultagg timestamp;
ALTER TABLE refites ADD COLUMN IF NOT EXISTS ret_coddest integer;
ALTER TABLE refites ADD COLUMN IF NOT EXISTS ret_contogruppo integer;
ALTER TABLE refites ADD COLUMN IF NOT EXISTS ret_destgruppo integer;
ALTER TABLE refites ADD COLUMN IF NOT EXISTS ret_codcage integer;
ALTER TABLE refites ADD COLUMN IF NOT EXISTS ret_dtiniz timestamp;
ALTER TABLE refites ADD COLUMN IF NOT EXISTS ret_note text;
ALTER TABLE refites ADD COLUMN IF NOT EXISTS ret_codcana integer;

CREATE TABLE IF NOT EXISTS tabrett (codditt varchar(12), tb_codrett integer, PRIMARY KEY (codditt, tb_codrett));
ALTER TABLE tabrett ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabrett ADD COLUMN IF NOT EXISTS tb_codrett integer;
ALTER TABLE tabrett ADD COLUMN IF NOT EXISTS tb_desrett varchar(50);
ALTER TABLE tabrett ADD COLUMN IF NOT EXISTS tb_dtscad timestamp;
ALTER TABLE tabrett ADD COLUMN IF NOT EXISTS tb_tipo varchar(1);
ALTER TABLE tabrett ADD COLUMN IF NOT EXISTS tb_prepagata varchar(1);
ALTER TABLE tabrett ADD COLUMN IF NOT EXISTS tb_sologpv varchar(1);

CREATE TABLE IF NOT EXISTS destdiv (codditt varchar(12), dd_conto integer, dd_coddest integer, PRIMARY KEY (codditt, dd_conto, dd_coddest));
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_conto integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_coddest integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_nomdest varchar(50);

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 varchar(50);

CREATE TABLE IF NOT EXISTS movpunti (codditt varchar(12), mp_progr integer, PRIMARY KEY (codditt, mp_progr));
ALTER TABLE movpunti ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE movpunti ADD COLUMN IF NOT EXISTS mp_progr integer;
ALTER TABLE movpunti ADD COLUMN IF NOT EXISTS mp_codtes integer;

CREATE TABLE IF NOT EXISTS movgift (codditt varchar(12), mg_nummov integer, PRIMARY KEY (codditt, mg_nummov));
ALTER TABLE movgift ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE movgift ADD COLUMN IF NOT EXISTS mg_codtes integer;

CREATE TABLE IF NOT EXISTS tabrepr (codditt varchar(12), tb_codrepr integer, PRIMARY KEY (codditt, tb_codrepr));
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_codrepr integer;
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_desrepr varchar(255);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_tipopr varchar(1);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_datini timestamp;
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_datfin timestamp;
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_fllun varchar(1);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_flmar varchar(1);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_flmer varchar(1);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_flgio varchar(1);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_flven varchar(1);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_flsab varchar(1);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_fldom varchar(1);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_valmin numeric(18,6);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_qtaric numeric(18,6);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_valric numeric(18,6);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_ptiacc numeric(18,6);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_artomg varchar(50);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_artqta numeric(18,6);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_lsaromg numeric(18,6);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_fltutti varchar(1);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_codart varchar(50);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_codlsar numeric(18,6);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_gruppo integer;
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_sotgru integer;
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_codcfam varchar(20);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_note text;
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_orini varchar(5);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_orfin varchar(5);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_codrere integer;
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_sconto numeric(18,6);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_scontv numeric(18,6);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_codlist integer;
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_quantm numeric(18,6);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_quantn numeric(18,6);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_npromo integer;
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_nprdoc integer;
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_nprclie integer;
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_flnosconti varchar(1);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_flscontsup varchar(1);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_codstab integer;
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_scont1 numeric(18,6);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_scont2 numeric(18,6);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_scont3 numeric(18,6);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_scont4 numeric(18,6);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_scont5 numeric(18,6);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_scont6 numeric(18,6);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_valomg numeric(18,6);

CREATE TABLE IF NOT EXISTS relinkpt (codditt varchar(12), rel_codrett integer, rel_codrepr integer, PRIMARY KEY (codditt, rel_codrett, rel_codrepr));
ALTER TABLE relinkpt ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE relinkpt ADD COLUMN IF NOT EXISTS rel_codrett integer;
ALTER TABLE relinkpt ADD COLUMN IF NOT EXISTS rel_codrepr integer;
ALTER TABLE relinkpt ADD COLUMN IF NOT EXISTS rel_abilitato varchar(1);
ALTER TABLE relinkpt ADD COLUMN IF NOT EXISTS rel_prior integer;
ALTER TABLE relinkpt ADD COLUMN IF NOT EXISTS rel_interrompi varchar(1);

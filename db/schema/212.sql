-- Part 212 (CLDORGNOR): the tables and columns that its SQL reads and writes. Types from the code;
-- shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codtagl integer;

CREATE TABLE IF NOT EXISTS attivit (codditt varchar(12));
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_suanno numeric(18,6);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_sunumord numeric(18,6);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_suolprogr numeric(18,6);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_suriga numeric(18,6);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_suserie varchar(255);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS at_sutipork varchar(255);
ALTER TABLE attivit ADD COLUMN IF NOT EXISTS instid integer;

CREATE TABLE IF NOT EXISTS movrdo (codditt varchar(12));
ALTER TABLE movrdo ADD COLUMN IF NOT EXISTS rdo_conto integer;
ALTER TABLE movrdo ADD COLUMN IF NOT EXISTS rdo_datcons timestamp;
ALTER TABLE movrdo ADD COLUMN IF NOT EXISTS rdo_flappr varchar(1);
ALTER TABLE movrdo ADD COLUMN IF NOT EXISTS rdo_flprznet varchar(1);
ALTER TABLE movrdo ADD COLUMN IF NOT EXISTS rdo_note varchar(255);
ALTER TABLE movrdo ADD COLUMN IF NOT EXISTS rdo_prezvalc numeric(18,6);
ALTER TABLE movrdo ADD COLUMN IF NOT EXISTS rdo_prezzo numeric(18,6);
ALTER TABLE movrdo ADD COLUMN IF NOT EXISTS rdo_progr integer;
ALTER TABLE movrdo ADD COLUMN IF NOT EXISTS rdo_rdoanno integer;
ALTER TABLE movrdo ADD COLUMN IF NOT EXISTS rdo_rdonum integer;
ALTER TABLE movrdo ADD COLUMN IF NOT EXISTS rdo_rdoserie varchar(3);
ALTER TABLE movrdo ADD COLUMN IF NOT EXISTS rdo_rdotipork varchar(1);
ALTER TABLE movrdo ADD COLUMN IF NOT EXISTS rdo_scont1 numeric(18,6);
ALTER TABLE movrdo ADD COLUMN IF NOT EXISTS rdo_scont2 numeric(18,6);
ALTER TABLE movrdo ADD COLUMN IF NOT EXISTS rdo_scont3 numeric(18,6);
ALTER TABLE movrdo ADD COLUMN IF NOT EXISTS rdo_scont4 numeric(18,6);
ALTER TABLE movrdo ADD COLUMN IF NOT EXISTS rdo_scont5 numeric(18,6);
ALTER TABLE movrdo ADD COLUMN IF NOT EXISTS rdo_scont6 numeric(18,6);

CREATE TABLE IF NOT EXISTS ordlist (codditt varchar(12), ol_progr integer, PRIMARY KEY (codditt, ol_progr));
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_codart varchar(255);
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_codvalu integer;
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_commeca integer;
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_conto integer;
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_datord timestamp;
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_magaz integer;
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_magaz2 integer;
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_magimp numeric(18,6);
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_netpid varchar(255);
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_offreq varchar(1);
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_olprogr numeric(18,6);
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_stato varchar(1);
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_subcommeca varchar(255);
ALTER TABLE ordlist ADD COLUMN IF NOT EXISTS ol_tipork varchar(255);

CREATE TABLE IF NOT EXISTS ordlisttc (codditt varchar(12));
ALTER TABLE ordlisttc ADD COLUMN IF NOT EXISTS ol_codvalu integer;
ALTER TABLE ordlisttc ADD COLUMN IF NOT EXISTS ol_commeca numeric(18,6);
ALTER TABLE ordlisttc ADD COLUMN IF NOT EXISTS ol_conto integer;
ALTER TABLE ordlisttc ADD COLUMN IF NOT EXISTS ol_magaz integer;
ALTER TABLE ordlisttc ADD COLUMN IF NOT EXISTS ol_magaz2 integer;
ALTER TABLE ordlisttc ADD COLUMN IF NOT EXISTS ol_magimp numeric(18,6);
ALTER TABLE ordlisttc ADD COLUMN IF NOT EXISTS ol_netpid varchar(255);
ALTER TABLE ordlisttc ADD COLUMN IF NOT EXISTS ol_progr integer;
ALTER TABLE ordlisttc ADD COLUMN IF NOT EXISTS ol_subcommeca varchar(255);

CREATE TABLE IF NOT EXISTS tabtagl (codditt varchar(12), tb_codtagl numeric(18,6), PRIMARY KEY (codditt, tb_codtagl));

CREATE TABLE IF NOT EXISTS testord (codditt varchar(12), td_tipork varchar(255), td_anno integer, td_serie varchar(255), td_numord integer, PRIMARY KEY (codditt, td_tipork, td_anno, td_serie, td_numord));

CREATE TABLE IF NOT EXISTS ttoltomo (codditt varchar(12));
ALTER TABLE ttoltomo ADD COLUMN IF NOT EXISTS instid integer;
ALTER TABLE ttoltomo ADD COLUMN IF NOT EXISTS tt_moanno numeric(18,6);
ALTER TABLE ttoltomo ADD COLUMN IF NOT EXISTS tt_monumord numeric(18,6);
ALTER TABLE ttoltomo ADD COLUMN IF NOT EXISTS tt_moriga numeric(18,6);
ALTER TABLE ttoltomo ADD COLUMN IF NOT EXISTS tt_moserie varchar(3);
ALTER TABLE ttoltomo ADD COLUMN IF NOT EXISTS tt_motipork varchar(3);
ALTER TABLE ttoltomo ADD COLUMN IF NOT EXISTS tt_olprogr numeric(18,6);

CREATE TABLE IF NOT EXISTS zzassris (codditt varchar(12));
ALTER TABLE zzassris ADD COLUMN IF NOT EXISTS as_progr integer;

CREATE TABLE IF NOT EXISTS zzattivit (codditt varchar(12));
ALTER TABLE zzattivit ADD COLUMN IF NOT EXISTS at_progr integer;
ALTER TABLE zzattivit ADD COLUMN IF NOT EXISTS at_suanno numeric(18,6);
ALTER TABLE zzattivit ADD COLUMN IF NOT EXISTS at_sunumord numeric(18,6);
ALTER TABLE zzattivit ADD COLUMN IF NOT EXISTS at_suolprogr numeric(18,6);
ALTER TABLE zzattivit ADD COLUMN IF NOT EXISTS at_suriga numeric(18,6);
ALTER TABLE zzattivit ADD COLUMN IF NOT EXISTS at_suserie varchar(255);
ALTER TABLE zzattivit ADD COLUMN IF NOT EXISTS at_sutipork varchar(255);
ALTER TABLE zzattivit ADD COLUMN IF NOT EXISTS instid integer;

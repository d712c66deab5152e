-- Part 151 (CLDXXCMAI): the tables and columns that its SQL reads and writes, in their plainest form.
-- Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS acccrm (codditt varchar(12), opcr_opnome varchar(255), opcr_alopnome varchar(255), PRIMARY KEY (codditt, opcr_opnome, opcr_alopnome));
ALTER TABLE acccrm ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE acccrm ADD COLUMN IF NOT EXISTS opcr_alopnome varchar(255);
ALTER TABLE acccrm ADD COLUMN IF NOT EXISTS opcr_opnome varchar(255);

CREATE TABLE IF NOT EXISTS cract (codditt varchar(12), ca_codcrac integer, PRIMARY KEY (codditt, ca_codcrac));
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_codcrac integer;
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_dataprev timestamp;
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_oggetto numeric(18,6);
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_opnome varchar(255);
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_opnomeinc varchar(255);
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_oraprev numeric(18,6);
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_status varchar(255);
ALTER TABLE cract ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS cractopp (codditt varchar(12), cap_codcrac integer, cap_opcrmincpr varchar(255), PRIMARY KEY (codditt, cap_codcrac, cap_opcrmincpr));
ALTER TABLE cractopp ADD COLUMN IF NOT EXISTS cap_codcrac integer;
ALTER TABLE cractopp ADD COLUMN IF NOT EXISTS cap_opcrmincpr varchar(255);
ALTER TABLE cractopp ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS emailall (codditt varchar(12));
ALTER TABLE emailall ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE emailall ADD COLUMN IF NOT EXISTS ema_cid varchar(255);
ALTER TABLE emailall ADD COLUMN IF NOT EXISTS ema_folder varchar(255);
ALTER TABLE emailall ADD COLUMN IF NOT EXISTS ema_id integer;
ALTER TABLE emailall ADD COLUMN IF NOT EXISTS ema_nomf varchar(255);
ALTER TABLE emailall ADD COLUMN IF NOT EXISTS ema_riga numeric(18,6);

CREATE TABLE IF NOT EXISTS emailconf (codditt varchar(12));
ALTER TABLE emailconf ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE emailconf ADD COLUMN IF NOT EXISTS em_cartella varchar(255);
ALTER TABLE emailconf ADD COLUMN IF NOT EXISTS em_email varchar(255);
ALTER TABLE emailconf ADD COLUMN IF NOT EXISTS em_firmamail varchar(255);
ALTER TABLE emailconf ADD COLUMN IF NOT EXISTS em_id integer;
ALTER TABLE emailconf ADD COLUMN IF NOT EXISTS em_letta varchar(1);
ALTER TABLE emailconf ADD COLUMN IF NOT EXISTS em_mailserver varchar(255);
ALTER TABLE emailconf ADD COLUMN IF NOT EXISTS em_nomeserv varchar(1);
ALTER TABLE emailconf ADD COLUMN IF NOT EXISTS em_pwdmail varchar(255);
ALTER TABLE emailconf ADD COLUMN IF NOT EXISTS em_useimap varchar(1);
ALTER TABLE emailconf ADD COLUMN IF NOT EXISTS em_user varchar(255);

CREATE TABLE IF NOT EXISTS emaildac (codditt varchar(12));
ALTER TABLE emaildac ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE emaildac ADD COLUMN IF NOT EXISTS eda_cartella varchar(255);
ALTER TABLE emaildac ADD COLUMN IF NOT EXISTS eda_mailserver varchar(255);
ALTER TABLE emaildac ADD COLUMN IF NOT EXISTS eda_operat varchar(255);
ALTER TABLE emaildac ADD COLUMN IF NOT EXISTS eda_readonly varchar(1);

CREATE TABLE IF NOT EXISTS emaildes (emd_id integer, emd_opdest varchar(255), emd_tipodes varchar(255), codditt varchar(12), PRIMARY KEY (emd_id, emd_opdest, emd_tipodes));
ALTER TABLE emaildes ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE emaildes ADD COLUMN IF NOT EXISTS emd_contodest integer;
ALTER TABLE emaildes ADD COLUMN IF NOT EXISTS emd_dest varchar(255);
ALTER TABLE emaildes ADD COLUMN IF NOT EXISTS emd_id integer;
ALTER TABLE emaildes ADD COLUMN IF NOT EXISTS emd_leaddest integer;
ALTER TABLE emaildes ADD COLUMN IF NOT EXISTS emd_nomedest varchar(255);
ALTER TABLE emaildes ADD COLUMN IF NOT EXISTS emd_ogprogr numeric(18,6);
ALTER TABLE emaildes ADD COLUMN IF NOT EXISTS emd_opdest varchar(255);
ALTER TABLE emaildes ADD COLUMN IF NOT EXISTS emd_tipodes varchar(255);
ALTER TABLE emaildes ADD COLUMN IF NOT EXISTS emd_tipodest varchar(255);

CREATE TABLE IF NOT EXISTS emaildir (codditt varchar(12));
ALTER TABLE emaildir ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE emaildir ADD COLUMN IF NOT EXISTS ed_cartella varchar(255);
ALTER TABLE emaildir ADD COLUMN IF NOT EXISTS ed_imapchecksum varchar(255);
ALTER TABLE emaildir ADD COLUMN IF NOT EXISTS ed_liv1 varchar(255);
ALTER TABLE emaildir ADD COLUMN IF NOT EXISTS ed_liv2 varchar(255);
ALTER TABLE emaildir ADD COLUMN IF NOT EXISTS ed_liv3 varchar(255);
ALTER TABLE emaildir ADD COLUMN IF NOT EXISTS ed_mailserver varchar(255);
ALTER TABLE emaildir ADD COLUMN IF NOT EXISTS ed_tipo varchar(255);

CREATE TABLE IF NOT EXISTS emails (em_id integer, codditt varchar(12), PRIMARY KEY (em_id));
ALTER TABLE emails ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_anno integer;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_cartella varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_charset varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_codcamp numeric(18,6);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_codchia integer;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_codcrac numeric(18,6);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_codoppo integer;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_contomitt integer;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_dtorrec timestamp;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_dtorscad timestamp;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_dtorsent timestamp;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_email varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_id integer;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_idmsgest varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_idmsgserver varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_indrisp varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_inoltrrepl varchar(1);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_inrispa varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_leadmitt integer;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_letta varchar(1);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_mailserver varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_meeting varchar(1);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_mitt varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_nomemitt varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_numcontr integer;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_numord integer;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_numrata integer;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_oggetto varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_ogprogr integer;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_opmitt varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_prior varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_richric varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_serie varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_testomsg text;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_testomsgtxt varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_tipo varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_tipomitt varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_tipork varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_tptesto varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_useimap varchar(1);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_user varchar(255);
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_vers integer;

CREATE TABLE IF NOT EXISTS leads (codditt varchar(12), le_codlead integer, PRIMARY KEY (codditt, le_codlead));
ALTER TABLE leads ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_email varchar(255);

CREATE TABLE IF NOT EXISTS operat (opnome varchar(20), PRIMARY KEY (opnome));

CREATE TABLE IF NOT EXISTS organig (codditt varchar(12), og_progr integer, PRIMARY KEY (codditt, og_progr));
ALTER TABLE organig ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_codlead integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_conto integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_coperat varchar(255);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_email varchar(255);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_progr integer;

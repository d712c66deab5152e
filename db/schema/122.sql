-- Part 122 (CLDCRCRAC): the tables and columns that its SQL reads and writes, in their plainest form.
-- Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS acccrm (codditt varchar(12), opcr_opnome varchar(255), opcr_alopnome varchar(255), PRIMARY KEY (codditt, opcr_opnome, opcr_alopnome));
ALTER TABLE acccrm ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE acccrm ADD COLUMN IF NOT EXISTS opcr_alopnome varchar(255);
ALTER TABLE acccrm ADD COLUMN IF NOT EXISTS opcr_crmvis varchar(1);
ALTER TABLE acccrm ADD COLUMN IF NOT EXISTS opcr_opnome varchar(255);

CREATE TABLE IF NOT EXISTS cract (codditt varchar(12), ca_codcrac integer, PRIMARY KEY (codditt, ca_codcrac));
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_codcamp numeric(18,6);
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_codcrac integer;
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_codlead integer;
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_codoppo integer;
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_codtaco integer;
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_opnome varchar(255);
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_opnomeinc varchar(255);
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_organig numeric(18,6);
ALTER TABLE cract ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS cractopp (codditt varchar(12), cap_codcrac integer, cap_opcrmincpr varchar(255), PRIMARY KEY (codditt, cap_codcrac, cap_opcrmincpr));
ALTER TABLE cractopp ADD COLUMN IF NOT EXISTS cap_codcrac integer;
ALTER TABLE cractopp ADD COLUMN IF NOT EXISTS cap_opcrmincpr varchar(255);
ALTER TABLE cractopp ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS leads (codditt varchar(12), le_codlead integer, PRIMARY KEY (codditt, le_codlead));
ALTER TABLE leads ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codlead integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_descr1 text;

CREATE TABLE IF NOT EXISTS opportun (codditt varchar(12), op_codoppo integer, PRIMARY KEY (codditt, op_codoppo));
ALTER TABLE opportun ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE opportun ADD COLUMN IF NOT EXISTS op_codcamp numeric(18,6);
ALTER TABLE opportun ADD COLUMN IF NOT EXISTS op_codoppo integer;
ALTER TABLE opportun ADD COLUMN IF NOT EXISTS op_oggetto varchar(50);

CREATE TABLE IF NOT EXISTS organig (codditt varchar(12), og_progr integer, PRIMARY KEY (codditt, og_progr));
ALTER TABLE organig ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_coperat varchar(255);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_descont text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_descont2 text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_email varchar(255);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_progr integer;

CREATE TABLE IF NOT EXISTS tabcamp (codditt varchar(12), tb_codcamp numeric(18,6), PRIMARY KEY (codditt, tb_codcamp));
ALTER TABLE tabcamp ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabcamp ADD COLUMN IF NOT EXISTS tb_codcamp numeric(18,6);
ALTER TABLE tabcamp ADD COLUMN IF NOT EXISTS tb_codtaco integer;
ALTER TABLE tabcamp ADD COLUMN IF NOT EXISTS tb_defe varchar(1);
ALTER TABLE tabcamp ADD COLUMN IF NOT EXISTS tb_defn varchar(1);
ALTER TABLE tabcamp ADD COLUMN IF NOT EXISTS tb_descamp varchar(50);
ALTER TABLE tabcamp ADD COLUMN IF NOT EXISTS tb_destaco varchar(50);
ALTER TABLE tabcamp ADD COLUMN IF NOT EXISTS tb_tipolc varchar(1);

CREATE TABLE IF NOT EXISTS tabtaco (codditt varchar(12), tb_codtaco integer, PRIMARY KEY (codditt, tb_codtaco));
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS ca_codcamp numeric(18,6);
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS ca_codcrac integer;
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS ca_codlead integer;
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS ca_codoppo integer;
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS ca_codtaco numeric(18,6);
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS ca_opnome varchar(255);
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS ca_opnomeinc varchar(50);
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS ca_organig numeric(18,6);
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS testoff (codditt varchar(12), td_tipork varchar(255), td_anno integer, td_serie varchar(255), td_numord integer, td_vers integer, PRIMARY KEY (codditt, td_tipork, td_anno, td_serie, td_numord, td_vers));
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_anno integer;
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_numord integer;
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_serie varchar(255);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_tipork varchar(255);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_vers integer;

-- Part 122 (CLDCRCRAC): the tables and columns that its SQL reads and writes, in their plainest form.
-- Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS acccrm (codditt varchar(12), opcr_opnome varchar(20), opcr_alopnome varchar(20), PRIMARY KEY (codditt, opcr_opnome, opcr_alopnome));
ALTER TABLE acccrm ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE acccrm ADD COLUMN IF NOT EXISTS opcr_alopnome varchar(20);
ALTER TABLE acccrm ADD COLUMN IF NOT EXISTS opcr_crmvis varchar(1);
ALTER TABLE acccrm ADD COLUMN IF NOT EXISTS opcr_opnome varchar(255);

CREATE TABLE IF NOT EXISTS cract (codditt varchar(12));
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_codcamp varchar(255);
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_codcrac numeric(18,6);
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_codlead numeric(18,6);
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_codoppo numeric(18,6);
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_codtaco integer;
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_opnome varchar(255);
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_opnomeinc varchar(20);
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_organig varchar(255);
ALTER TABLE cract ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS cractopp (codditt varchar(12));
ALTER TABLE cractopp ADD COLUMN IF NOT EXISTS cap_codcrac numeric(18,6);
ALTER TABLE cractopp ADD COLUMN IF NOT EXISTS cap_opcrmincpr varchar(255);
ALTER TABLE cractopp ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS leads (codditt varchar(12));
ALTER TABLE leads ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codlead numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_descr1 varchar(50);

CREATE TABLE IF NOT EXISTS opportun (codditt varchar(12));
ALTER TABLE opportun ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE opportun ADD COLUMN IF NOT EXISTS op_codcamp numeric(18,6);
ALTER TABLE opportun ADD COLUMN IF NOT EXISTS op_codoppo numeric(18,6);
ALTER TABLE opportun ADD COLUMN IF NOT EXISTS op_oggetto numeric(18,6);

CREATE TABLE IF NOT EXISTS organig (codditt varchar(12));
ALTER TABLE organig ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_coperat varchar(255);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_descont varchar(50);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_descont2 varchar(50);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_email varchar(50);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_progr integer;

CREATE TABLE IF NOT EXISTS tabcamp (codditt varchar(12), tb_codcamp numeric(18,6), PRIMARY KEY (codditt, tb_codcamp));
ALTER TABLE tabcamp ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabcamp ADD COLUMN IF NOT EXISTS tb_codcamp numeric(18,6);
ALTER TABLE tabcamp ADD COLUMN IF NOT EXISTS tb_codtaco integer;
ALTER TABLE tabcamp ADD COLUMN IF NOT EXISTS tb_defe varchar(255);
ALTER TABLE tabcamp ADD COLUMN IF NOT EXISTS tb_defn varchar(1);
ALTER TABLE tabcamp ADD COLUMN IF NOT EXISTS tb_descamp varchar(50);
ALTER TABLE tabcamp ADD COLUMN IF NOT EXISTS tb_destaco varchar(50);
ALTER TABLE tabcamp ADD COLUMN IF NOT EXISTS tb_tipolc varchar(1);

CREATE TABLE IF NOT EXISTS tabtaco (codditt varchar(12), tb_codtaco integer, PRIMARY KEY (codditt, tb_codtaco));
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS ca_codcamp varchar(255);
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS ca_codcrac numeric(18,6);
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS ca_codlead numeric(18,6);
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS ca_codoppo numeric(18,6);
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS ca_codtaco numeric(18,6);
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS ca_opnome varchar(255);
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS ca_opnomeinc varchar(50);
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS ca_organig varchar(255);
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS testoff (codditt varchar(12));
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_anno numeric(18,6);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_numord numeric(18,6);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_serie varchar(255);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_tipork varchar(255);
ALTER TABLE testoff ADD COLUMN IF NOT EXISTS td_vers numeric(18,6);

-- Part 033 (CLDPMHLOG): the tables and columns that its SQL reads and writes. Types from the code;
-- shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS accdito (codditt varchar(12), opdi_opnome varchar(255), PRIMARY KEY (codditt, opdi_opnome));
ALTER TABLE accdito ADD COLUMN IF NOT EXISTS opdi_amm varchar(1);

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;

CREATE TABLE IF NOT EXISTS destdiv (codditt varchar(12), dd_conto integer, dd_coddest integer, PRIMARY KEY (codditt, dd_conto, dd_coddest));
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_coddest integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_nomdest varchar(255);

CREATE TABLE IF NOT EXISTS leads (codditt varchar(12), le_codlead integer, PRIMARY KEY (codditt, le_codlead));
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_descr1 text;

CREATE TABLE IF NOT EXISTS organig (codditt varchar(12), og_progr integer, og_conto integer, PRIMARY KEY (codditt, og_progr));
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_cell numeric(18,6);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_codcont integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_descont text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_descont2 text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_divis numeric(18,6);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_email varchar(255);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_fax varchar(255);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_rep numeric(18,6);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_sede numeric(18,6);
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_telef varchar(255);

CREATE TABLE IF NOT EXISTS tabanaz (codditt varchar(12), PRIMARY KEY (codditt));
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azrags1 varchar(50);

CREATE TABLE IF NOT EXISTS tabcont (codditt varchar(12), tb_codcont integer, PRIMARY KEY (codditt, tb_codcont));
ALTER TABLE tabcont ADD COLUMN IF NOT EXISTS tb_descont varchar(255);
ALTER TABLE tabcont ADD COLUMN IF NOT EXISTS tb_descont2 varchar(255);

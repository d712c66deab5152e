-- Part 173 (CLDMGSTBO): the tables and columns that its SQL reads and writes, in their plainest
-- form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS accdito (codditt varchar(12));
ALTER TABLE accdito ADD COLUMN IF NOT EXISTS opdi_codcage numeric(18,6);
ALTER TABLE accdito ADD COLUMN IF NOT EXISTS opdi_opnome varchar(255);

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_tipo varchar(255);

CREATE TABLE IF NOT EXISTS analotti (codditt varchar(12));
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_codart varchar(255);
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_lotto numeric(18,6);
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_lottox numeric(18,6);

CREATE TABLE IF NOT EXISTS artfasi (codditt varchar(12));
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_codart varchar(255);
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_descr text;
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_fase numeric(18,6);

CREATE TABLE IF NOT EXISTS destdiv (codditt varchar(12));
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_coddest numeric(18,6);
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_conto numeric(18,6);

CREATE TABLE IF NOT EXISTS leads (codditt varchar(12));
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_coddest numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codlead numeric(18,6);
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_conto numeric(18,6);

CREATE TABLE IF NOT EXISTS listsel (codditt varchar(12));
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS lse_codlsel numeric(18,6);
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS lse_conto numeric(18,6);
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS tm_conto varchar(255);

CREATE TABLE IF NOT EXISTS movifil (mo_child varchar(255));
ALTER TABLE movifil ADD COLUMN IF NOT EXISTS mo_codifil numeric(18,6);
ALTER TABLE movifil ADD COLUMN IF NOT EXISTS mo_form varchar(255);
ALTER TABLE movifil ADD COLUMN IF NOT EXISTS mo_ordin numeric(18,6);

CREATE TABLE IF NOT EXISTS tabciva (tb_codciva numeric(18,6), PRIMARY KEY (tb_codciva));
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_desciva text;

CREATE TABLE IF NOT EXISTS tabifil (tb_codifil numeric(18,6), PRIMARY KEY (tb_codifil));
ALTER TABLE tabifil ADD COLUMN IF NOT EXISTS tb_child varchar(255);
ALTER TABLE tabifil ADD COLUMN IF NOT EXISTS tb_desifil text;
ALTER TABLE tabifil ADD COLUMN IF NOT EXISTS tb_ditte numeric(18,6);
ALTER TABLE tabifil ADD COLUMN IF NOT EXISTS tb_filtriditta varchar(255);
ALTER TABLE tabifil ADD COLUMN IF NOT EXISTS tb_filtriut varchar(255);
ALTER TABLE tabifil ADD COLUMN IF NOT EXISTS tb_users varchar(255);

CREATE TABLE IF NOT EXISTS tabpaga (tb_codpaga numeric(18,6), PRIMARY KEY (tb_codpaga));
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_despaga text;
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_tippaga numeric(18,6);

CREATE TABLE IF NOT EXISTS ttsubqcrm (codditt varchar(12));
ALTER TABLE ttsubqcrm ADD COLUMN IF NOT EXISTS instid integer;
ALTER TABLE ttsubqcrm ADD COLUMN IF NOT EXISTS sc_coddest numeric(18,6);
ALTER TABLE ttsubqcrm ADD COLUMN IF NOT EXISTS sc_codlead numeric(18,6);
ALTER TABLE ttsubqcrm ADD COLUMN IF NOT EXISTS sc_conto numeric(18,6);

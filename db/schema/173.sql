-- Part 173 (CLDMGSTBO): the tables and columns that its SQL reads and writes, in their plainest
-- form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS accdito (codditt varchar(12), opdi_opnome varchar(255), PRIMARY KEY (codditt, opdi_opnome));
ALTER TABLE accdito ADD COLUMN IF NOT EXISTS opdi_codcage integer;
ALTER TABLE accdito ADD COLUMN IF NOT EXISTS opdi_opnome varchar(255);

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_tipo varchar(255);

CREATE TABLE IF NOT EXISTS analotti (codditt varchar(12), alo_codart varchar(255), alo_lotto integer, PRIMARY KEY (codditt, alo_codart, alo_lotto));
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_codart varchar(255);
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_lotto integer;
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_lottox varchar(255);

CREATE TABLE IF NOT EXISTS artfasi (codditt varchar(12), af_codart varchar(255), af_fase integer, PRIMARY KEY (codditt, af_codart, af_fase));
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_codart varchar(255);
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_descr text;
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_fase integer;

CREATE TABLE IF NOT EXISTS destdiv (codditt varchar(12), dd_conto integer, dd_coddest integer, PRIMARY KEY (codditt, dd_conto, dd_coddest));
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_coddest integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_conto integer;

CREATE TABLE IF NOT EXISTS leads (codditt varchar(12), le_codlead integer, PRIMARY KEY (codditt, le_codlead));
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_coddest integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_codlead integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_conto integer;

CREATE TABLE IF NOT EXISTS listsel (codditt varchar(12), lse_codlsel integer, lse_conto integer, PRIMARY KEY (codditt, lse_codlsel, lse_conto));
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS lse_codlsel integer;
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS lse_conto integer;
ALTER TABLE listsel ADD COLUMN IF NOT EXISTS tm_conto integer;

CREATE TABLE IF NOT EXISTS movifil (mo_child varchar(255));
ALTER TABLE movifil ADD COLUMN IF NOT EXISTS mo_codifil numeric(18,6);
ALTER TABLE movifil ADD COLUMN IF NOT EXISTS mo_form varchar(255);
ALTER TABLE movifil ADD COLUMN IF NOT EXISTS mo_ordin numeric(18,6);

CREATE TABLE IF NOT EXISTS tabciva (tb_codciva integer, PRIMARY KEY (tb_codciva));
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_desciva text;

CREATE TABLE IF NOT EXISTS tabifil (tb_codifil varchar(255), PRIMARY KEY (tb_codifil));
ALTER TABLE tabifil ADD COLUMN IF NOT EXISTS tb_child varchar(255);
ALTER TABLE tabifil ADD COLUMN IF NOT EXISTS tb_desifil text;
ALTER TABLE tabifil ADD COLUMN IF NOT EXISTS tb_ditte varchar(255);
ALTER TABLE tabifil ADD COLUMN IF NOT EXISTS tb_filtriditta varchar(255);
ALTER TABLE tabifil ADD COLUMN IF NOT EXISTS tb_filtriut varchar(255);
ALTER TABLE tabifil ADD COLUMN IF NOT EXISTS tb_users varchar(255);

CREATE TABLE IF NOT EXISTS tabpaga (tb_codpaga integer, PRIMARY KEY (tb_codpaga));
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_despaga text;
ALTER TABLE tabpaga ADD COLUMN IF NOT EXISTS tb_tippaga integer;

CREATE TABLE IF NOT EXISTS ttsubqcrm (codditt varchar(12));
ALTER TABLE ttsubqcrm ADD COLUMN IF NOT EXISTS instid integer;
ALTER TABLE ttsubqcrm ADD COLUMN IF NOT EXISTS sc_coddest integer;
ALTER TABLE ttsubqcrm ADD COLUMN IF NOT EXISTS sc_codlead numeric(18,6);
ALTER TABLE ttsubqcrm ADD COLUMN IF NOT EXISTS sc_conto integer;

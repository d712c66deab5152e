-- Part 029 (CLDMGRCPR): the tables and columns that its SQL reads and writes, in their
-- plainest form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS artprox (codditt varchar(12), apx_codart varchar(255), apx_fase integer, PRIMARY KEY (codditt, apx_codart, apx_fase));
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_codart varchar(255);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_fase integer;
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_ultcos numeric(18,6);

CREATE TABLE IF NOT EXISTS busvw_listini (codditt varchar(12));
ALTER TABLE busvw_listini ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE busvw_listini ADD COLUMN IF NOT EXISTS lc_aquant numeric(18,6);
ALTER TABLE busvw_listini ADD COLUMN IF NOT EXISTS lc_codlavo numeric(18,6);
ALTER TABLE busvw_listini ADD COLUMN IF NOT EXISTS lc_codtpro numeric(18,6);
ALTER TABLE busvw_listini ADD COLUMN IF NOT EXISTS lc_codvalu numeric(18,6);
ALTER TABLE busvw_listini ADD COLUMN IF NOT EXISTS lc_conto numeric(18,6);
ALTER TABLE busvw_listini ADD COLUMN IF NOT EXISTS lc_daquant numeric(18,6);
ALTER TABLE busvw_listini ADD COLUMN IF NOT EXISTS lc_datagg timestamp;
ALTER TABLE busvw_listini ADD COLUMN IF NOT EXISTS lc_datscad timestamp;
ALTER TABLE busvw_listini ADD COLUMN IF NOT EXISTS lc_fase numeric(18,6);
ALTER TABLE busvw_listini ADD COLUMN IF NOT EXISTS lc_listino numeric(18,6);
ALTER TABLE busvw_listini ADD COLUMN IF NOT EXISTS lc_prezzo numeric(18,6);
ALTER TABLE busvw_listini ADD COLUMN IF NOT EXISTS lc_tipo varchar(1);
ALTER TABLE busvw_listini ADD COLUMN IF NOT EXISTS lc_unmis varchar(255);


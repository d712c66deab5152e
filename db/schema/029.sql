-- Part 029 (CLDMGRCPR): the tables and columns that its SQL reads and writes, in their
-- plainest form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS artprox (codditt varchar(12), apx_codart varchar(255), apx_fase integer, PRIMARY KEY (codditt, apx_codart, apx_fase));
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_codart varchar(255);
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_fase integer;
ALTER TABLE artprox ADD COLUMN IF NOT EXISTS apx_ultcos numeric(18,6);

-- busvw_listini is the program's view of the list prices (listini) with the article code as ar_codart:
-- a view here too, so that the prices CLEMGRCPR (427) writes into listini are the ones read back.
DO $$ BEGIN
  IF EXISTS (SELECT 1 FROM pg_tables WHERE tablename = 'busvw_listini') THEN DROP TABLE busvw_listini; END IF;
END $$;
CREATE TABLE IF NOT EXISTS listini (codditt varchar(12));
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codart varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_tipo varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_conto integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_listino integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codvalu integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codlavo integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codtpro integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_coddest integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_unmis varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_fase integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_daquant numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_aquant numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_datagg timestamp;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_datscad timestamp;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_prezzo numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_perqta numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_netto varchar(50);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_ultagg timestamp;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_progr integer;
CREATE OR REPLACE VIEW busvw_listini AS
  SELECT codditt, lc_codart AS ar_codart, lc_aquant, lc_codlavo, lc_codtpro, lc_codvalu, lc_conto, lc_daquant, lc_datagg,
         lc_datscad, lc_fase, lc_listino, lc_prezzo, lc_tipo, lc_unmis
  FROM listini;

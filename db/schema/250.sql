-- Part 250 (CLDMGCALS): the tables and columns that its SQL reads and writes, in their plainest
-- form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_ultagg timestamp;

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);

CREATE TABLE IF NOT EXISTS listini (codditt varchar(12));
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codart varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_coddest varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codlavo varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codtpro varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codvalu varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_conto varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_datagg timestamp;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_datscad timestamp;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_fase varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_listino varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_progr varchar(255);

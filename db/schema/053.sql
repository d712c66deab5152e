-- Part 053 (CLEEMGMAI, the mail receiver), its data class 277 (CLDEMGMAI) and the social entity
-- 278 (CLEXXSOCI): the tables and columns their SQL reads and writes beyond db/schema/057.sql and
-- 222.sql. Shared tables merge with the other parts' files.

ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_testomsgtxt text;
-- The plain text of a received HTML message is as long as the message.
ALTER TABLE emails ALTER COLUMN em_testomsgtxt TYPE text;
ALTER TABLE emails ADD COLUMN IF NOT EXISTS em_inrispa varchar(255);

-- A received message has one row per recipient, numbered by emd_riga: several recipients of a
-- kind (To, Cc) share the blank operator, so the key is the message and the row.
ALTER TABLE emaildes ADD COLUMN IF NOT EXISTS emd_riga integer;
DO $$
BEGIN
  IF NOT EXISTS (SELECT 1 FROM information_schema.key_column_usage WHERE table_name = 'emaildes' AND constraint_name = 'emaildes_pkey' AND column_name = 'emd_riga') THEN
    UPDATE emaildes SET emd_riga = 0 WHERE emd_riga IS NULL;
    ALTER TABLE emaildes DROP CONSTRAINT IF EXISTS emaildes_pkey;
    ALTER TABLE emaildes ALTER COLUMN emd_opdest DROP NOT NULL;
    ALTER TABLE emaildes ALTER COLUMN emd_tipodes DROP NOT NULL;
    ALTER TABLE emaildes ADD PRIMARY KEY (emd_id, emd_riga);
  END IF;
END $$;

CREATE TABLE IF NOT EXISTS emailconf (em_email varchar(255), em_user varchar(255), PRIMARY KEY (em_email, em_user));
ALTER TABLE emailconf ADD COLUMN IF NOT EXISTS em_ultaggmail timestamp;

CREATE TABLE IF NOT EXISTS emaildir (codditt varchar(12), ed_mailserver varchar(255), ed_cartella varchar(255));
ALTER TABLE emaildir ADD COLUMN IF NOT EXISTS ed_liv1 varchar(255);
ALTER TABLE emaildir ADD COLUMN IF NOT EXISTS ed_liv2 varchar(255);
ALTER TABLE emaildir ADD COLUMN IF NOT EXISTS ed_liv3 varchar(255);
ALTER TABLE emaildir ADD COLUMN IF NOT EXISTS ed_imapchecksum varchar(255);

ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_codlead integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_conto integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_coddest integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_conto integer;
ALTER TABLE leads ADD COLUMN IF NOT EXISTS le_email varchar(255);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_email varchar(255);

-- Part 590 (CLDCGSCAD, BDCGSCAD) with 162 CLECGSCAD, 591 CLECGGNEF, 192 FRMCGSCAD/FRMCGVIAS and 097 FRMCGAUTO (593 CLDCGAUTO): the due dates
-- (scaden) the program edits, the ABI/CAB checks it colours by, and the accounting setting of the set-off reason.
CREATE TABLE IF NOT EXISTS scaden (codditt varchar(12));
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_alfpro varchar(10);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_cauval varchar(5);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_desnotaut text;
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_fldatprbl varchar(1);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_gennac varchar(1);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_impabb numeric(18,6);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_subcommeca varchar(20);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_tipcvs varchar(3);
CREATE INDEX IF NOT EXISTS scaden_chiave590 ON scaden (codditt, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_integr);
-- A new due date (CLECGSCAD.Apri, through SetTableDefaultValueFromDB): not settled, not authorised, not printed, not
-- unpaid, not integrative, no credit note to make, its expected date not locked, on the debit side, not a fee note
-- (C), with no series (' '), no CVS type and no RID.
ALTER TABLE scaden ALTER COLUMN sc_flsaldato SET DEFAULT 'N';
ALTER TABLE scaden ALTER COLUMN sc_fldis SET DEFAULT 'N';
ALTER TABLE scaden ALTER COLUMN sc_flsta SET DEFAULT 'N';
ALTER TABLE scaden ALTER COLUMN sc_insolu SET DEFAULT 'N';
ALTER TABLE scaden ALTER COLUMN sc_integr SET DEFAULT 'N';
ALTER TABLE scaden ALTER COLUMN sc_gennac SET DEFAULT 'N';
ALTER TABLE scaden ALTER COLUMN sc_fldatprbl SET DEFAULT 'N';
ALTER TABLE scaden ALTER COLUMN sc_darave SET DEFAULT 'D';
ALTER TABLE scaden ALTER COLUMN sc_salcon SET DEFAULT 'C';
ALTER TABLE scaden ALTER COLUMN sc_alfpar SET DEFAULT ' ';
ALTER TABLE scaden ALTER COLUMN sc_alfdoc SET DEFAULT ' ';
ALTER TABLE scaden ALTER COLUMN sc_alfpro SET DEFAULT ' ';
ALTER TABLE scaden ALTER COLUMN sc_tipcvs SET DEFAULT ' ';
ALTER TABLE scaden ALTER COLUMN sc_tiporid SET DEFAULT ' ';
ALTER TABLE scaden ALTER COLUMN sc_tiposeqrid SET DEFAULT ' ';
CREATE TABLE IF NOT EXISTS abi (abiabi numeric(18,6));
ALTER TABLE abi ADD COLUMN IF NOT EXISTS abiabichk numeric(18,6);
CREATE TABLE IF NOT EXISTS abicab (abcabi numeric(18,6));
ALTER TABLE abicab ADD COLUMN IF NOT EXISTS abcabichk numeric(18,6);
ALTER TABLE abicab ADD COLUMN IF NOT EXISTS abcswift varchar(14);
ALTER TABLE abicab ADD COLUMN IF NOT EXISTS abccomune varchar(80);
-- abibanc is the bank's name (the program reads it as a description).
DO $$ BEGIN
  IF (SELECT data_type FROM information_schema.columns WHERE table_name = 'abi' AND column_name = 'abibanc') = 'numeric' THEN
    ALTER TABLE abi ALTER COLUMN abibanc TYPE varchar(80) USING abibanc::varchar;
  END IF;
END $$;
ALTER TABLE abi ADD COLUMN IF NOT EXISTS abibanc varchar(80);
CREATE TABLE IF NOT EXISTS tabpecg (codditt varchar(12));
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_caustriscse integer;
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_cauraggef integer;
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_coneff integer;

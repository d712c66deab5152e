-- Part 137 (CLECSGSCO, the service contracts entity) and its window 084 (FRMCSGSCO): the columns
-- their code reads and writes beyond those of 020 (CLDCSGSCO). Idempotent.
CREATE TABLE IF NOT EXISTS nncontras (codditt varchar(12));
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_dtmaxd timestamp;
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_duranni integer;
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_fatturato varchar(1);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_ncontrpr numeric(18,6);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_opnome varchar(255);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_tpdetcan varchar(1);
CREATE TABLE IF NOT EXISTS tabnntc (codditt varchar(12), tb_codnntc numeric(18,6), PRIMARY KEY (codditt, tb_codnntc));
ALTER TABLE tabnntc ADD COLUMN IF NOT EXISTS tb_clifor varchar(1);
CREATE TABLE IF NOT EXISTS nnmovctra (codditt varchar(12));
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_prezzoun numeric(18,6);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_scont1 numeric(18,6);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_scont2 numeric(18,6);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_scont3 numeric(18,6);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_scont4 numeric(18,6);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_scont5 numeric(18,6);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_scont6 numeric(18,6);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_codcage integer;
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_codcage2 integer;
-- A new contract (CLECSGSCO.Nuovo, through CLDCSGSCO.SetTableDefaultValueFromDB): one year, billed
-- by year and not by instalments, in force, principal, fees on the header.
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_durata varchar(1);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_fatratei varchar(1);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_status varchar(1);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_tipocon varchar(255);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_assbloc numeric(18,6);
ALTER TABLE nncontras ALTER COLUMN nnc_duranni SET DEFAULT 1;
ALTER TABLE nncontras ALTER COLUMN nnc_durata SET DEFAULT 'A';
ALTER TABLE nncontras ALTER COLUMN nnc_fatratei SET DEFAULT 'N';
ALTER TABLE nncontras ALTER COLUMN nnc_status SET DEFAULT 'C';
ALTER TABLE nncontras ALTER COLUMN nnc_tipocon SET DEFAULT 'P';
ALTER TABLE nncontras ALTER COLUMN nnc_tpdetcan SET DEFAULT 'S';
ALTER TABLE nncontras ALTER COLUMN nnc_assbloc SET DEFAULT 0;
-- The customer service settings of the demo company (K-C-2), without which the contracts window closes.
INSERT INTO tabpecs (codditt, tb_codpecs, tb_gestprzucan) SELECT 'DEMO', 1, 'N'
  WHERE NOT EXISTS (SELECT 1 FROM tabpecs WHERE codditt = 'DEMO' AND tb_codpecs = 1);
-- The contract type's defaults that a new contract takes (CLECSGSCO.BeforeColUpdate_nnc_codnntc).
ALTER TABLE tabnntc ADD COLUMN IF NOT EXISTS tb_durata varchar(1);
ALTER TABLE tabnntc ADD COLUMN IF NOT EXISTS tb_fatratei varchar(1);
ALTER TABLE tabnntc ADD COLUMN IF NOT EXISTS tb_tpdetcan varchar(1);

-- Part 090 (CLEVEBOTR, with the screen 089 FRMVEBOTR): the stamp duty settings (tabbotr, one row,
-- code 1, that CLDVEBOTR.GetData reads whole and CLD__BASE.ScriviTabellaSemplice writes by key):
-- the duty rates (Italy/abroad), minimum duty, rounding, the least amount of exempt invoices and
-- their duty, and the eight exempt VAT codes (tabciva).
CREATE TABLE IF NOT EXISTS tabbotr (tb_codbotr integer, PRIMARY KEY (tb_codbotr));
ALTER TABLE tabbotr ADD COLUMN IF NOT EXISTS tb_botrita numeric(18,6);
ALTER TABLE tabbotr ADD COLUMN IF NOT EXISTS tb_botrest numeric(18,6);
ALTER TABLE tabbotr ADD COLUMN IF NOT EXISTS tb_minimo numeric(18,6);
ALTER TABLE tabbotr ADD COLUMN IF NOT EXISTS tb_arrot numeric(18,6);
ALTER TABLE tabbotr ADD COLUMN IF NOT EXISTS tb_impftes numeric(18,6);
ALTER TABLE tabbotr ADD COLUMN IF NOT EXISTS tb_impboes numeric(18,6);
ALTER TABLE tabbotr ADD COLUMN IF NOT EXISTS tb_codesb_1 integer;
ALTER TABLE tabbotr ADD COLUMN IF NOT EXISTS tb_codesb_2 integer;
ALTER TABLE tabbotr ADD COLUMN IF NOT EXISTS tb_codesb_3 integer;
ALTER TABLE tabbotr ADD COLUMN IF NOT EXISTS tb_codesb_4 integer;
ALTER TABLE tabbotr ADD COLUMN IF NOT EXISTS tb_codesb_5 integer;
ALTER TABLE tabbotr ADD COLUMN IF NOT EXISTS tb_codesb_6 integer;
ALTER TABLE tabbotr ADD COLUMN IF NOT EXISTS tb_codesb_7 integer;
ALTER TABLE tabbotr ADD COLUMN IF NOT EXISTS tb_codesb_8 integer;
-- The option values of the list "TipoCalcoloBolli" (CLDVEBOTR.RitornaValProp: vp_valore as the code
-- and in "value - description", a text, as the registry option that the combo selects is).
CREATE TABLE IF NOT EXISTS valprop (vp_descrval varchar(255));
ALTER TABLE valprop ADD COLUMN IF NOT EXISTS vp_liv1 varchar(255);
ALTER TABLE valprop ADD COLUMN IF NOT EXISTS vp_liv2 varchar(255);
ALTER TABLE valprop ADD COLUMN IF NOT EXISTS vp_liv3 varchar(255);
ALTER TABLE valprop ADD COLUMN IF NOT EXISTS vp_nomprop varchar(255);
ALTER TABLE valprop ADD COLUMN IF NOT EXISTS vp_valore varchar(255);
ALTER TABLE valprop ALTER COLUMN vp_valore TYPE varchar(255);

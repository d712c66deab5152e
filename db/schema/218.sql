-- Part 218 (CLEVEBANC, with the screens of 075 FRMVEBANC/FRMVEBANC_F/FRMTECOBA and 530 FRMTETASS):
-- the banks (tabbanc), their conditions by causale (condban) and their rates by validity date
-- (tassi), as the screens bind them and CLD__BASE.ScriviTabellaSemplice writes them (by key).
CREATE TABLE IF NOT EXISTS tabbanc (codditt varchar(12), tb_codbanc integer, PRIMARY KEY (codditt, tb_codbanc));
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_desbanc text;
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_desbanc2 varchar(30);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_desbanc3 varchar(30);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_conbanc integer;
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_abi integer;
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_cab integer;
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_swift varchar(14);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_codcuc varchar(35);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_rididcred varchar(35);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_rifriba varchar(12);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_csbf varchar(12);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_fido numeric(18,6);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_ritfisc numeric(18,6);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_tiprap varchar(1);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_iban varchar(50);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_opcompr numeric(18,6);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_tenutcc numeric(18,6);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_spechiusann numeric(18,6);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_speseop numeric(18,6);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_impboll numeric(18,6);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_maxscop numeric(18,6);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_maxscop2 numeric(18,6);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_scaglcms numeric(18,6);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_scaglconsm1 numeric(18,6);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_scaglconsm2 numeric(18,6);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_accinat integer;
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_addimpa integer;
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_dtulacint timestamp;
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_dtuladint timestamp;
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_dtulchiu timestamp;
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_numaulchiu numeric(18,6);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_numdulchiu numeric(18,6);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_saldoulchiu numeric(18,6);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_saldovalulch numeric(18,6);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_saldovalulac numeric(18,6);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_saldovalulad numeric(18,6);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_cin varchar(1);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_prefiban varchar(4);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_codbdoc numeric(18,6);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_tiporapdf varchar(4);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_saldoanticipaz numeric(18,6);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_conanticip integer;

CREATE TABLE IF NOT EXISTS condban (codditt varchar(12));
ALTER TABLE condban ADD COLUMN IF NOT EXISTS cb_codbanc numeric(18,6);
ALTER TABLE condban ADD COLUMN IF NOT EXISTS cb_causale numeric(18,6);
ALTER TABLE condban ADD COLUMN IF NOT EXISTS cb_addspop varchar(1);
ALTER TABLE condban ADD COLUMN IF NOT EXISTS cb_spesaop numeric(18,6);
ALTER TABLE condban ADD COLUMN IF NOT EXISTS cb_avaind varchar(1);
ALTER TABLE condban ADD COLUMN IF NOT EXISTS cb_ggvalu integer;
ALTER TABLE condban ADD COLUMN IF NOT EXISTS cb_valfiss varchar(1);
ALTER TABLE condban ADD COLUMN IF NOT EXISTS cb_impboll numeric(18,6);
DO $$ BEGIN
  IF NOT EXISTS (SELECT 1 FROM pg_constraint WHERE conrelid = 'condban'::regclass AND contype = 'p') THEN
    ALTER TABLE condban ADD PRIMARY KEY (codditt, cb_codbanc, cb_causale);
  END IF;
END $$;

CREATE TABLE IF NOT EXISTS tassi (codditt varchar(12));
ALTER TABLE tassi ADD COLUMN IF NOT EXISTS tx_codbanc numeric(18,6);
ALTER TABLE tassi ADD COLUMN IF NOT EXISTS tx_dtvalid timestamp;
DO $$ BEGIN
  IF NOT EXISTS (SELECT 1 FROM pg_constraint WHERE conrelid = 'tassi'::regclass AND contype = 'p') THEN
    ALTER TABLE tassi ADD PRIMARY KEY (codditt, tx_codbanc, tx_dtvalid);
  END IF;
END $$;

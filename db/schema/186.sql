-- 186 CLECXPRIA / 316 CLDCXPRIA: analytic journal in double entry (priana2, two rows per entry:
-- pa2_rigarg 1 Dare, 2 Avere), its reasons (tabcaca), the company's settings (tabpecx) and the
-- task columns it reads.
CREATE TABLE IF NOT EXISTS priana2 (codditt varchar(12));
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_progr numeric(18,6);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_rigarg integer;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_riga numeric(18,6);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_origine varchar(1);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_datreg timestamp;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_numreg numeric(18,6);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_codcaca integer;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_escomp integer;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_darave varchar(1);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_conto integer;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_contocg numeric(18,6);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_mastro integer;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_codcena integer;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_codcfam varchar(50);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_commeca integer;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_subcommeca varchar(50);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_idwbs integer;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_coddivi integer;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_codstab integer;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_codart varchar(50);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_fase numeric(18,6);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_codcli integer;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_codvalu integer;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_cambio numeric(18,6);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_importo numeric(18,2);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_importoda numeric(18,2);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_impval numeric(18,2);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_impvalda numeric(18,2);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_quant numeric(18,6);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_quantda numeric(18,6);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_quantpr numeric(18,6);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_unmis varchar(3);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_datini timestamp;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_datfin timestamp;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_datdoc timestamp;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_numdoc integer;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_alfdoc varchar(10);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_integr varchar(1);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_note varchar(255);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_idrigacontrop integer;
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_pmqtadis numeric(18,6);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_pmvaldis numeric(18,6);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_pmsalcon varchar(1);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_opnome varchar(20);
ALTER TABLE priana2 ADD COLUMN IF NOT EXISTS pa2_ultagg timestamp;
CREATE UNIQUE INDEX IF NOT EXISTS priana2_key ON priana2 (codditt, pa2_progr, pa2_rigarg);

CREATE TABLE IF NOT EXISTS tabcaca (codditt varchar(12), tb_codcaca integer, PRIMARY KEY (codditt, tb_codcaca));
ALTER TABLE tabcaca ADD COLUMN IF NOT EXISTS tb_descaca varchar(50);
ALTER TABLE tabcaca ADD COLUMN IF NOT EXISTS tb_pdoppia varchar(1);
ALTER TABLE tabcaca ADD COLUMN IF NOT EXISTS tb_codpcca varchar(10);
ALTER TABLE tabcaca ADD COLUMN IF NOT EXISTS tb_ttipcena varchar(1);
DO $$
DECLARE c text;
BEGIN
  FOREACH c IN ARRAY ARRAY['val', 'qta', 'qtapr', 'cena', 'cfam', 'comm', 'divi', 'stab', 'codart', 'codcli'] LOOP
    EXECUTE format('ALTER TABLE tabcaca ADD COLUMN IF NOT EXISTS %I varchar(1)', 'tb_d' || c);
    EXECUTE format('ALTER TABLE tabcaca ADD COLUMN IF NOT EXISTS %I varchar(1)', 'tb_a' || c);
  END LOOP;
END $$;
ALTER TABLE tabcaca ADD COLUMN IF NOT EXISTS tb_dcontoca integer;
ALTER TABLE tabcaca ADD COLUMN IF NOT EXISTS tb_acontoca integer;

CREATE TABLE IF NOT EXISTS tabpecx (codditt varchar(12) PRIMARY KEY);
ALTER TABLE tabpecx ADD COLUMN IF NOT EXISTS tb_dcontocoll integer;
ALTER TABLE tabpecx ADD COLUMN IF NOT EXISTS tb_dcontocolls integer;
ALTER TABLE tabpecx ADD COLUMN IF NOT EXISTS tb_dcontocolld integer;
ALTER TABLE tabpecx ADD COLUMN IF NOT EXISTS tb_acontocoll integer;
ALTER TABLE tabpecx ADD COLUMN IF NOT EXISTS tb_acontocolls integer;
ALTER TABLE tabpecx ADD COLUMN IF NOT EXISTS tb_acontocolld integer;

ALTER TABLE tasks ADD COLUMN IF NOT EXISTS tsk_wbs varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcodpcca varchar(10);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azdoppes varchar(1);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_escomp integer;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_escompp integer;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtulaca timestamp;
ALTER TABLE anaditac ADD COLUMN IF NOT EXISTS ac_gprincomp varchar(1);
ALTER TABLE tabesco ADD COLUMN IF NOT EXISTS tb_gestcadp varchar(1);

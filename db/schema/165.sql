-- 165 CLEF4GEST / 315 CLDF4GEST: F24 payment forms (head testf24, lines movf24 by section E I R L N P),
-- the ABI/CAB bank tables, and the registry columns the forms print.
CREATE TABLE IF NOT EXISTS testf24 (codditt varchar(12));
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_anno integer;
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_mese integer;
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_num integer;
DO $$
DECLARE c text;
BEGIN
  FOREACH c IN ARRAY ARRAY['tf_anno', 'tf_mese', 'tf_num'] LOOP
    IF EXISTS (SELECT 1 FROM information_schema.columns WHERE table_name = 'testf24' AND column_name = c AND data_type <> 'integer') THEN
      EXECUTE format('ALTER TABLE testf24 ALTER COLUMN %I TYPE integer USING round(%I::numeric)::integer', c, c);
    END IF;
  END LOOP;
END $$;
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_datscad varchar(10);
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_datpag varchar(10);
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_totale numeric(18,6);
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_abi integer;
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_cab integer;
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_banc1 varchar(50);
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_banc2 varchar(50);
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_abibon integer;
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_cabbon integer;
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_ccbon varchar(30);
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_firma varchar(50);
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_nonsol varchar(1);
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_erede varchar(1);
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_definitiva varchar(1);
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_conto integer;
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_cferede varchar(16);
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_iderede varchar(2);
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_euff varchar(3);
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_eatto varchar(11);
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_ldetr numeric(18,6);
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_pente varchar(4);
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_codbanc numeric(18,6);
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_opnome varchar(20);
ALTER TABLE testf24 ADD COLUMN IF NOT EXISTS tf_ultagg timestamp;
CREATE UNIQUE INDEX IF NOT EXISTS testf24_key ON testf24 (codditt, tf_anno, tf_mese, tf_num);

CREATE TABLE IF NOT EXISTS movf24 (codditt varchar(12));
ALTER TABLE movf24 ADD COLUMN IF NOT EXISTS mf_anno integer;
ALTER TABLE movf24 ADD COLUMN IF NOT EXISTS mf_mese integer;
ALTER TABLE movf24 ADD COLUMN IF NOT EXISTS mf_num integer;
ALTER TABLE movf24 ADD COLUMN IF NOT EXISTS mf_sezione varchar(1);
ALTER TABLE movf24 ADD COLUMN IF NOT EXISTS mf_riga integer;
ALTER TABLE movf24 ADD COLUMN IF NOT EXISTS mf_codtrib varchar(6);
ALTER TABLE movf24 ADD COLUMN IF NOT EXISTS mf_importo numeric(18,2);
ALTER TABLE movf24 ADD COLUMN IF NOT EXISTS mf_progr integer;
ALTER TABLE movf24 ADD COLUMN IF NOT EXISTS mf_note varchar(255);
ALTER TABLE movf24 ADD COLUMN IF NOT EXISTS mf_rate varchar(4);
ALTER TABLE movf24 ADD COLUMN IF NOT EXISTS mf_annorif integer;
ALTER TABLE movf24 ADD COLUMN IF NOT EXISTS mf_ufficio varchar(3);
ALTER TABLE movf24 ADD COLUMN IF NOT EXISTS mf_matr varchar(17);
ALTER TABLE movf24 ADD COLUMN IF NOT EXISTS mf_where varchar(50);
ALTER TABLE movf24 ADD COLUMN IF NOT EXISTS mf_sede varchar(5);
ALTER TABLE movf24 ADD COLUMN IF NOT EXISTS mf_periododa varchar(6);
ALTER TABLE movf24 ADD COLUMN IF NOT EXISTS mf_periodoa varchar(6);
ALTER TABLE movf24 ADD COLUMN IF NOT EXISTS mf_ente varchar(4);
ALTER TABLE movf24 ADD COLUMN IF NOT EXISTS mf_icirav varchar(1);
ALTER TABLE movf24 ADD COLUMN IF NOT EXISTS mf_icivar varchar(1);
ALTER TABLE movf24 ADD COLUMN IF NOT EXISTS mf_iciacc varchar(1);
ALTER TABLE movf24 ADD COLUMN IF NOT EXISTS mf_icisald varchar(1);
ALTER TABLE movf24 ADD COLUMN IF NOT EXISTS mf_iciimm integer;
ALTER TABLE movf24 ADD COLUMN IF NOT EXISTS mf_detrici numeric(18,6);
ALTER TABLE movf24 ADD COLUMN IF NOT EXISTS mf_inailcc varchar(2);
ALTER TABLE movf24 ADD COLUMN IF NOT EXISTS mf_inailnum varchar(6);
ALTER TABLE movf24 ADD COLUMN IF NOT EXISTS mf_inailcaus varchar(1);
CREATE UNIQUE INDEX IF NOT EXISTS movf24_key ON movf24 (codditt, mf_anno, mf_mese, mf_num, mf_sezione, mf_riga);

CREATE TABLE IF NOT EXISTS tababi (tb_codabi integer PRIMARY KEY, tb_desabi varchar(50));
CREATE TABLE IF NOT EXISTS tabcab (tb_codabi integer, tb_codcab integer, tb_descab varchar(50), tb_loccab varchar(50), tb_procab varchar(2), PRIMARY KEY (tb_codabi, tb_codcab));

ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcodsia varchar(5);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_credestromis numeric(18,6);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_crivacomp varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcodabi varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcodcab varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcodcc varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcodcomn varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_locnasc varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_pronasc varchar(2);
DO $$
DECLARE c text;
BEGIN
  FOREACH c IN ARRAY ARRAY['tb_locnasc', 'tb_pronasc'] LOOP
    IF EXISTS (SELECT 1 FROM information_schema.columns WHERE table_name = 'tabanaz' AND column_name = c AND data_type = 'numeric') THEN
      EXECUTE format('ALTER TABLE tabanaz ALTER COLUMN %I TYPE varchar(50) USING %I::text', c, c);
    END IF;
  END LOOP;
END $$;
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_prefiban varchar(4);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_cin varchar(1);
ALTER TABLE tabbanc ADD COLUMN IF NOT EXISTS tb_csbf varchar(12);
ALTER TABLE comuni ADD COLUMN IF NOT EXISTS co_cap varchar(5);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_persfg varchar(1);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_citnasc varchar(50);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_pronasc varchar(2);
ALTER TABLE tablipe ADD COLUMN IF NOT EXISTS tb_crepreccomp numeric(18,6);

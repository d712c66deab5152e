-- 405 CLDMGGSAD (085 FRMMGGSAD/FRMMGGSAD_F): the definitive article progressives by article,
-- warehouse and phase (artdef), and the columns of artdefx, lotcdef and analotti it reads.

CREATE TABLE IF NOT EXISTS artdef (codditt varchar(12));
ALTER TABLE artdef ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE artdef ADD COLUMN IF NOT EXISTS ad_codart varchar(50);
ALTER TABLE artdef ADD COLUMN IF NOT EXISTS ad_magaz integer;
ALTER TABLE artdef ADD COLUMN IF NOT EXISTS ad_fase integer;
ALTER TABLE artdef ADD COLUMN IF NOT EXISTS ad_sommat numeric(18,6);
ALTER TABLE artdef ADD COLUMN IF NOT EXISTS ad_tipval varchar(1);
ALTER TABLE artdef ADD COLUMN IF NOT EXISTS ad_esist numeric(18,6);
ALTER TABLE artdef ADD COLUMN IF NOT EXISTS ad_carfor numeric(18,6);
ALTER TABLE artdef ADD COLUMN IF NOT EXISTS ad_carpro numeric(18,6);
ALTER TABLE artdef ADD COLUMN IF NOT EXISTS ad_carvar numeric(18,6);
ALTER TABLE artdef ADD COLUMN IF NOT EXISTS ad_rescli numeric(18,6);
ALTER TABLE artdef ADD COLUMN IF NOT EXISTS ad_scacli numeric(18,6);
ALTER TABLE artdef ADD COLUMN IF NOT EXISTS ad_scapro numeric(18,6);
ALTER TABLE artdef ADD COLUMN IF NOT EXISTS ad_scavar numeric(18,6);
ALTER TABLE artdef ADD COLUMN IF NOT EXISTS ad_resfor numeric(18,6);
ALTER TABLE artdef ADD COLUMN IF NOT EXISTS ad_giaini numeric(18,6);
ALTER TABLE artdef ADD COLUMN IF NOT EXISTS ad_valesi numeric(18,6);
ALTER TABLE artdef ADD COLUMN IF NOT EXISTS ad_vcarfor numeric(18,6);
ALTER TABLE artdef ADD COLUMN IF NOT EXISTS ad_vcarpro numeric(18,6);
ALTER TABLE artdef ADD COLUMN IF NOT EXISTS ad_vcarvar numeric(18,6);
ALTER TABLE artdef ADD COLUMN IF NOT EXISTS ad_vrescli numeric(18,6);
ALTER TABLE artdef ADD COLUMN IF NOT EXISTS ad_vscacli numeric(18,6);
ALTER TABLE artdef ADD COLUMN IF NOT EXISTS ad_vscapro numeric(18,6);
ALTER TABLE artdef ADD COLUMN IF NOT EXISTS ad_vscavar numeric(18,6);
ALTER TABLE artdef ADD COLUMN IF NOT EXISTS ad_vresfor numeric(18,6);
ALTER TABLE artdef ADD COLUMN IF NOT EXISTS ad_vgiaini numeric(18,6);
DO $$ BEGIN
  IF NOT EXISTS (SELECT 1 FROM pg_constraint WHERE conrelid = 'artdef'::regclass AND contype = 'p') THEN
    ALTER TABLE artdef ADD PRIMARY KEY (codditt, ad_codart, ad_magaz, ad_fase);
  END IF;
END $$;

CREATE TABLE IF NOT EXISTS artdefx (codditt varchar(12));
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_codart varchar(50);
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_fase integer;

CREATE TABLE IF NOT EXISTS lotcdef (codditt varchar(12));
ALTER TABLE lotcdef ADD COLUMN IF NOT EXISTS ld_codart varchar(255);
ALTER TABLE lotcdef ADD COLUMN IF NOT EXISTS ld_fase numeric(18,6);
ALTER TABLE lotcdef ADD COLUMN IF NOT EXISTS ld_magaz integer;
ALTER TABLE lotcdef ADD COLUMN IF NOT EXISTS ld_lotto numeric(18,6);
ALTER TABLE lotcdef ADD COLUMN IF NOT EXISTS ld_commeca numeric(18,6);
ALTER TABLE lotcdef ADD COLUMN IF NOT EXISTS ld_ubicaz varchar(50);

CREATE TABLE IF NOT EXISTS analotti (codditt varchar(12));
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_codart varchar(50);
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_lotto integer;
ALTER TABLE analotti ADD COLUMN IF NOT EXISTS alo_lottox varchar(50);

CREATE TABLE IF NOT EXISTS artfasi (codditt varchar(12) NOT NULL, af_codart varchar(50) NOT NULL, af_fase integer NOT NULL, PRIMARY KEY (codditt, af_codart, af_fase));
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_descr text;

-- 416 CLDMGGSAL: the LIFO history (FRMMGGSAL), one row per article, phase and year.
CREATE TABLE IF NOT EXISTS artlif (codditt varchar(12));
ALTER TABLE artlif ADD COLUMN IF NOT EXISTS al_codart varchar(255);
ALTER TABLE artlif ADD COLUMN IF NOT EXISTS al_fase integer;
ALTER TABLE artlif ADD COLUMN IF NOT EXISTS al_anno integer;
ALTER TABLE artlif ADD COLUMN IF NOT EXISTS al_esist numeric(18,6);
ALTER TABLE artlif ADD COLUMN IF NOT EXISTS al_valore numeric(18,6);
ALTER TABLE artlif ADD COLUMN IF NOT EXISTS al_qtadelta numeric(18,6);
ALTER TABLE artlif ADD COLUMN IF NOT EXISTS al_valdelta numeric(18,6);
ALTER TABLE artlif ADD COLUMN IF NOT EXISTS al_tipval varchar(1);
DO $$
BEGIN
  IF NOT EXISTS (SELECT 1 FROM pg_constraint WHERE conname = 'artlif_pkey') THEN
    DELETE FROM artlif WHERE codditt IS NULL OR al_codart IS NULL OR al_fase IS NULL OR al_anno IS NULL;
    ALTER TABLE artlif ADD PRIMARY KEY (codditt, al_codart, al_fase, al_anno);
  END IF;
END $$;
CREATE TABLE IF NOT EXISTS artfasi (codditt varchar(12), af_codart varchar(255), af_fase integer, PRIMARY KEY (codditt, af_codart, af_fase));
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_descr text;
CREATE TABLE IF NOT EXISTS codarfo (codditt varchar(12));
ALTER TABLE codarfo ADD COLUMN IF NOT EXISTS caf_codarfo varchar(255);
ALTER TABLE codarfo ADD COLUMN IF NOT EXISTS caf_codart varchar(255);
ALTER TABLE codarfo ADD COLUMN IF NOT EXISTS caf_conto numeric(18,6);
CREATE TABLE IF NOT EXISTS tabesco (codditt varchar(12), tb_codesco integer, PRIMARY KEY (codditt, tb_codesco));
ALTER TABLE tabesco ADD COLUMN IF NOT EXISTS tb_desesco varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_gesfasi varchar(1);

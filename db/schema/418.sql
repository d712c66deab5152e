-- 418 CLDMGRCAP: the rebuild of the warehouse progressives (FRMMGRCAP, 118): artpro made again from
-- artdef and the movements (movmag on testmag, kinds of tabcaum); its progressives hold quantities
-- and values with decimals.
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_escomp integer;
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_dtulap timestamp;
CREATE TABLE IF NOT EXISTS artpro (codditt varchar(12), ap_codart varchar(255), ap_magaz integer, ap_fase integer, PRIMARY KEY (codditt, ap_codart, ap_magaz, ap_fase));
CREATE TABLE IF NOT EXISTS artdef (codditt varchar(12), ad_codart varchar(255), ad_magaz integer, ad_fase integer, PRIMARY KEY (codditt, ad_codart, ad_magaz, ad_fase));
DO $$
DECLARE c text;
BEGIN
  FOREACH c IN ARRAY ARRAY['esist','giaini','carfor','carpro','carvar','rescli','scacli','scapro','scavar','resfor',
                           'vgiaini','vcarfor','vcarpro','vcarvar','vrescli','vscacli','vscapro','vscavar','vresfor'] LOOP
    EXECUTE format('ALTER TABLE artpro ADD COLUMN IF NOT EXISTS ap_%s numeric(18,6)', c);
    EXECUTE format('ALTER TABLE artpro ALTER COLUMN ap_%s TYPE numeric(18,6)', c);
    EXECUTE format('ALTER TABLE artdef ADD COLUMN IF NOT EXISTS ad_%s numeric(18,6)', c);
  END LOOP;
  FOREACH c IN ARRAY ARRAY['esist','giaini','carfor','carpro','carvar','rescli','scacli','scapro','scavar','resfor',
                           'vgiaini','vcarfor','vcarpro','vcarvar','vrescli','vscacli','vscapro','vscavar','vresfor'] LOOP
    EXECUTE format('ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_%s smallint', c);
  END LOOP;
END $$;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_causale integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codart varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_magaz integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_fase integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_quant numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_valore numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_ubicaz varchar(255);
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datdoc timestamp;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_conto integer;
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_magaz integer;
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_aammgg timestamp;
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_carscar numeric(18,6);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_causale numeric(18,6);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_codart varchar(255);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_conto integer;
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_fase numeric(18,6);
ALTER TABLE keymag ADD COLUMN IF NOT EXISTS km_ubicaz varchar(255);
ALTER TABLE keyprb ADD COLUMN IF NOT EXISTS km_magaz integer;
ALTER TABLE keyprb ADD COLUMN IF NOT EXISTS km_carscar numeric(18,6);
ALTER TABLE keyprb ADD COLUMN IF NOT EXISTS km_codart varchar(255);
ALTER TABLE keyprb ADD COLUMN IF NOT EXISTS km_fase numeric(18,6);
ALTER TABLE keyprb ADD COLUMN IF NOT EXISTS km_ubicaz varchar(255);
-- The order progressives (CLDMGRCAP.SommaOrdini): quantities and values with decimals, as the stock ones.
ALTER TABLE artpro ALTER COLUMN ap_daordi TYPE numeric(18,6);
ALTER TABLE artpro ALTER COLUMN ap_vdaordi TYPE numeric(18,6);

-- Part 437 (CLEMGGSAY) / 436 (CLDMGGSAY): the ARTDEFX columns that 200 FRMMGGSAY/FRMMGGSAY_F edit
-- (definitive article progressives over all warehouses by phase), in their plainest form.
-- Shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS artdefx (codditt varchar(12), adx_codart varchar(255), PRIMARY KEY (codditt, adx_codart));
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_fase integer;
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_esist numeric(18,6);
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_valesi numeric(18,6);
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_giaini numeric(18,6);
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_vgiaini numeric(18,6);
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_qtalif numeric(18,6);
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_vqtalif numeric(18,6);
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_ultcos numeric(18,6);
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_peucos numeric(18,6);
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_ultpre numeric(18,6);
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_dtulcar timestamp;
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_dtulsca timestamp;
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_tipval varchar(1);
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_lesist numeric(18,6);
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_lvalesi numeric(18,6);
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_lgiaini numeric(18,6);
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_lvgiaini numeric(18,6);
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_lqtalif numeric(18,6);
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_lvqtalif numeric(18,6);
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_lultcos numeric(18,6);
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_lpeucos numeric(18,6);
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_lprezzo numeric(18,6);
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_ldtulcar timestamp;
ALTER TABLE artdefx ADD COLUMN IF NOT EXISTS adx_ldtulsca timestamp;

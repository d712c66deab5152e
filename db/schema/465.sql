-- Part 465 (CLEMGVAAR): the ARTICO fields that the bulk change grid FRM__AUT1 (210) offers and no other
-- part's file adds yet. Types from the form's editors: numbers numeric, the code combos one letter.
CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_fcorrlt numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_fpfence numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_garacq numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_garven numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ggant numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ggpost numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ggragg numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ggrior numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_maxlotto integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ricar1 numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ricar2 numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_rrfence numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_sublotto numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_verdb numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_volume numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_perragg varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_umdapra varchar(1);

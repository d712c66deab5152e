-- Part 607 (CLERMSIUB, BERMSIUB): the location situation of 109 FRMRMSIUB.
-- anaubic: the locations of a warehouse (au_ubicaz 12 characters: zone 2, rack 2, position 3, floor 3,
-- cell 2), their kind (au_tipo "M" single article) and their capacity.
CREATE TABLE IF NOT EXISTS anaubic (codditt varchar(12));
ALTER TABLE anaubic ADD COLUMN IF NOT EXISTS au_magaz numeric(18,6);
ALTER TABLE anaubic ADD COLUMN IF NOT EXISTS au_ubicaz varchar(255);
ALTER TABLE anaubic ADD COLUMN IF NOT EXISTS au_tipo varchar(255);
ALTER TABLE anaubic ADD COLUMN IF NOT EXISTS au_capacita numeric(18,6);
-- movubic: the stock movements by location (mu_quant signed: loads positive, unloads negative).
CREATE TABLE IF NOT EXISTS movubic (codditt varchar(12));
ALTER TABLE movubic ADD COLUMN IF NOT EXISTS mu_codart varchar(50);
ALTER TABLE movubic ADD COLUMN IF NOT EXISTS mu_magaz integer;
ALTER TABLE movubic ADD COLUMN IF NOT EXISTS mu_ubicaz varchar(12);
ALTER TABLE movubic ADD COLUMN IF NOT EXISTS mu_quant numeric(18,6);

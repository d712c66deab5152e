-- 045 CLE__SPAR: the workbook (and its sheet) that GrspApri exports the result grid of a report setup to.
CREATE TABLE IF NOT EXISTS parstag (pz_codform varchar(255));
ALTER TABLE parstag ADD COLUMN IF NOT EXISTS pz_xlsfile varchar(255);
ALTER TABLE parstag ADD COLUMN IF NOT EXISTS pz_xlsfoglio varchar(255);

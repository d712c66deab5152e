-- 045 CLE__SPAR: the workbook (and its sheet) that GrspApri exports the result grid of a report setup to.
ALTER TABLE parstag ADD COLUMN IF NOT EXISTS pz_xlsfile varchar(255);
ALTER TABLE parstag ADD COLUMN IF NOT EXISTS pz_xlsfoglio varchar(255);

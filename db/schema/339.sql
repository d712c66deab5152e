-- 339 CLD__GREG (settings registry, 043 CLE__GREG / 063 FRM__GREG).
-- Folders are regdir rows with blank codditt, rd_idut, rd_nomprop; the properties are regprop,
-- keyed on the three levels, operator, company, document type and name.
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS rd_diput varchar(1);
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS rd_dipaz varchar(1);
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS rd_diptdoc varchar(1);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_idaz varchar(50);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_idtdoc varchar(50);
UPDATE regprop SET rp_idaz = ' ' WHERE rp_idaz IS NULL;
UPDATE regprop SET rp_idtdoc = ' ' WHERE rp_idtdoc IS NULL;
ALTER TABLE regprop ALTER COLUMN rp_idaz SET DEFAULT ' ';
ALTER TABLE regprop ALTER COLUMN rp_idtdoc SET DEFAULT ' ';
DO $$
BEGIN
  IF (SELECT array_length(conkey, 1) FROM pg_constraint WHERE conname = 'regprop_pkey' AND conrelid = 'public.regprop'::regclass) <> 7 THEN
    ALTER TABLE regprop DROP CONSTRAINT regprop_pkey;
    ALTER TABLE regprop ADD PRIMARY KEY (rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_idaz, rp_idtdoc, rp_nomprop);
  END IF;
END $$;

CREATE TABLE IF NOT EXISTS nomprop (np_liv1 varchar(255), np_liv2 varchar(255), np_liv3 varchar(255), np_nomprop varchar(255), PRIMARY KEY (np_liv1, np_liv2, np_liv3, np_nomprop));
ALTER TABLE nomprop ADD COLUMN IF NOT EXISTS np_valdef text;

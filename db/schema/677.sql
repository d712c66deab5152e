-- 677 CLDCSICHI (the service call entry 183, its selection FRMCSSELC): the calls, nnchiam, looked up by op_codchia.
CREATE TABLE IF NOT EXISTS nnchiam (codditt varchar(12));
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_codchia integer;
-- op_oggetto is the call's subject (text, 255 characters, searched with UPPER/LIKE by 239): earlier files typed it numeric.
ALTER TABLE nnchiam ADD COLUMN IF NOT EXISTS op_oggetto varchar(255);
DO $$ BEGIN
  IF (SELECT data_type FROM information_schema.columns WHERE table_name = 'nnchiam' AND column_name = 'op_oggetto') = 'numeric' THEN
    ALTER TABLE nnchiam ALTER COLUMN op_oggetto TYPE varchar(255) USING op_oggetto::varchar;
  END IF;
END $$;
-- op_persona is the name of the person who called, typed when not coded (FRMCSICHI's edOp_persona): earlier files typed it numeric.
DO $$ BEGIN
  IF (SELECT data_type FROM information_schema.columns WHERE table_name = 'nnchiam' AND column_name = 'op_persona') = 'numeric' THEN
    ALTER TABLE nnchiam ALTER COLUMN op_persona TYPE varchar(255) USING op_persona::varchar;
  END IF;
END $$;
-- A call is keyed by its number within the company (the zoom of table number 318 and ValCodiceDb find it by op_codchia).
DO $$
BEGIN
  IF NOT EXISTS (SELECT 1 FROM pg_constraint WHERE conrelid = 'nnchiam'::regclass AND contype = 'p') THEN
    ALTER TABLE nnchiam ADD PRIMARY KEY (codditt, op_codchia);
  END IF;
END $$;

-- Part 086 (CLECRCRAC, the CRM activity card, on CLDCRCRAC of 122): the columns that the entity
-- reads and writes beyond those of 122.sql, and the activities' counter of the demo company.

CREATE TABLE IF NOT EXISTS cract (codditt varchar(12), ca_codcrac integer, PRIMARY KEY (codditt, ca_codcrac));
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_tdanno integer;
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_tdserie varchar(3);
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_tdnumord integer;
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_tdvers integer;
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_luogo varchar(255);
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_servdtua timestamp;
ALTER TABLE cract ADD COLUMN IF NOT EXISTS ca_clirdtua timestamp;

-- tb_tipolc: the kind of activity (C change of organization, U open opportunity, S, N ...).
CREATE TABLE IF NOT EXISTS tabtaco (codditt varchar(12), tb_codtaco integer, PRIMARY KEY (codditt, tb_codtaco));
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS tb_destaco text;
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS tb_tipolc varchar(1);
ALTER TABLE tabtaco ADD COLUMN IF NOT EXISTS tb_prevcons varchar(1);

-- Text and date columns that an earlier file typed numeric.
DO $$
BEGIN
  IF EXISTS (SELECT 1 FROM information_schema.columns WHERE table_name = 'cract' AND column_name = 'ca_luogo' AND data_type = 'numeric') THEN
    ALTER TABLE cract ALTER COLUMN ca_luogo TYPE varchar(255) USING ca_luogo::text;
  END IF;
  IF EXISTS (SELECT 1 FROM information_schema.columns WHERE table_name = 'cract' AND column_name = 'ca_clirdtua' AND data_type = 'numeric') THEN
    ALTER TABLE cract ALTER COLUMN ca_clirdtua TYPE timestamp USING NULL;
  END IF;
END $$;

-- The activities' counter (C7) that CLECRCRAC.Nuovo draws from without creating it.
CREATE TABLE IF NOT EXISTS tabnuma (codditt varchar(12), tb_numtipo varchar(255), tb_numserie bpchar, tb_numcodl integer, PRIMARY KEY (codditt, tb_numtipo, tb_numserie, tb_numcodl));
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_numprog integer;
INSERT INTO tabnuma (codditt, tb_numtipo, tb_numserie, tb_numcodl, tb_numprog, tb_numprog2, tb_numval, tb_numval2)
  SELECT 'DEMO', 'C7', ' ', 0, 0, 0, 0, 0 WHERE NOT EXISTS (SELECT 1 FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'C7' AND tb_numserie = ' ' AND tb_numcodl = 0);

-- Columns of organig that an earlier file gave opportun: the activity's read (CLDCRCRAC.GetData)
-- joins both tables and names them unqualified, which they make ambiguous.
ALTER TABLE opportun DROP COLUMN IF EXISTS og_descont;
ALTER TABLE opportun DROP COLUMN IF EXISTS og_descont2;

-- Part 016 (CLDCPCONP, the product configurator's data class): the article columns that its
-- unit conversion (ConvQuantUMP) reads. ar_confez2, ar_unmis2 and ar_um4 are units of measure
-- and ar_formula the quantity formula (CLDLBMENU.FormulaVal), all text: where an earlier file
-- made them numeric (no text had been stored in them) they are turned to text here.

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_unmis varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_confez2 varchar(3);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_qtacon2 numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_unmis2 varchar(3);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_conver numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_formula varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_um4 varchar(3);
DO $$
DECLARE c text;
BEGIN
  FOREACH c IN ARRAY ARRAY['ar_confez2', 'ar_unmis2', 'ar_um4', 'ar_formula'] LOOP
    IF EXISTS (SELECT 1 FROM information_schema.columns WHERE table_name = 'artico' AND column_name = c AND data_type = 'numeric') THEN
      EXECUTE format('ALTER TABLE artico ALTER COLUMN %I TYPE varchar(255) USING %I::text', c, c);
    END IF;
  END LOOP;
END $$;

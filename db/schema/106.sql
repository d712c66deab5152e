-- 106 BEMGELAR (CLEMGELAR) / 410 BDMGELAR (CLDMGELAR): the bulk price list run (101 FRMMGELAR, FRMMGELAR_F).
-- listini, artico, artprox, artpro, tabvalu, tabciva, tabpdon, testmag, movmag, listsar stand in other files;
-- here only the columns the run reads besides those.
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_flricmar varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ricar1 numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ricar2 numeric(18,6);
-- The price group's rounding of general lists 1 to 8 (ArrotondamentoPrezzo, CLELBMENU.AggiornaPrezzi).
ALTER TABLE tabpdon ADD COLUMN IF NOT EXISTS tb_arro_1 numeric(18,6);
ALTER TABLE tabpdon ADD COLUMN IF NOT EXISTS tb_arro_2 numeric(18,6);
ALTER TABLE tabpdon ADD COLUMN IF NOT EXISTS tb_arro_3 numeric(18,6);
ALTER TABLE tabpdon ADD COLUMN IF NOT EXISTS tb_arro_4 numeric(18,6);
ALTER TABLE tabpdon ADD COLUMN IF NOT EXISTS tb_arro_5 numeric(18,6);
ALTER TABLE tabpdon ADD COLUMN IF NOT EXISTS tb_arro_6 numeric(18,6);
ALTER TABLE tabpdon ADD COLUMN IF NOT EXISTS tb_arro_7 numeric(18,6);
ALTER TABLE tabpdon ADD COLUMN IF NOT EXISTS tb_arro_8 numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codcas varchar(1);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_progr integer;

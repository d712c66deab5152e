-- 048 CLECGBICE (balance-sheet export): what the entity reads besides its data class (291).
-- Reclassification types: the spreadsheet model of each (read through ValCodiceDb "TABTRIC").
CREATE TABLE IF NOT EXISTS tabtric (tb_codtric integer, PRIMARY KEY (tb_codtric));
ALTER TABLE tabtric ADD COLUMN IF NOT EXISTS tb_destric varchar(50);
ALTER TABLE tabtric ADD COLUMN IF NOT EXISTS tb_xslname varchar(255);
-- The company's CEE and reclassified spreadsheet models.
CREATE TABLE IF NOT EXISTS anaditac (codditt varchar(12));
ALTER TABLE anaditac ADD COLUMN IF NOT EXISTS ac_xlscee varchar(255);
ALTER TABLE anaditac ADD COLUMN IF NOT EXISTS ac_xlsric varchar(255);
-- The company's profit and loss contra accounts (row 1).
CREATE TABLE IF NOT EXISTS tabpecg (tb_codpecg integer, PRIMARY KEY (tb_codpecg));
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_contrutile integer;
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_conutile integer;
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_contrperd integer;
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_conperd integer;
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_contrris integer;
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_conris integer;
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_contrrisp integer;
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_conrisp integer;
-- The company record (TABANAZ) and the accounts (ANAGRA) as the export reads them.
CREATE TABLE IF NOT EXISTS tabanaz (codditt varchar(12), PRIMARY KEY (codditt));
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_escomp numeric(18,6);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_escompp numeric(18,6);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azdoppes varchar(1);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcodpcon varchar(50);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azprofes varchar(1);
CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_tipo varchar(1);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr2 text;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_citta varchar(50);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_kpccee integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_kpccee2 integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_rifricd integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_rifrica integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_funzion integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_controp numeric(18,6);

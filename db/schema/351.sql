-- Part 351 (CLE__CPOS, screen 114 FRM__CPOS): the cash points (TABREPC, screen 206) name the POS they
-- use in tb_codcpos; a POS in use there is not deleted. TABCPOS itself is in 042.sql.
CREATE TABLE IF NOT EXISTS tabrepc (codditt varchar(12) NOT NULL, tb_codrepc varchar(255) NOT NULL, PRIMARY KEY (codditt, tb_codrepc));
ALTER TABLE tabrepc ADD COLUMN IF NOT EXISTS tb_codcpos integer;

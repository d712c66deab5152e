-- Part 206 (FRMREPUCA, the cash points, and its dialog FRMREFILP, on 485 CLEREPUCA / 486 CLDREPUCA): the
-- cash points (tabrepc, keyed by codditt and tb_codrepc, in 374.sql) with the columns the grid edits: the
-- default printer, notes, the VAT register number, whether the cash point is fictitious (S/N) and its POS
-- terminal (tabcpos); the payment methods enabled on a cash point with the account of their takings
-- (repcpaga: pp_codrepc, pp_codpaga from tabpaga, pp_contrinc from anagra).
CREATE TABLE IF NOT EXISTS tabrepc (codditt varchar(12) NOT NULL, tb_codrepc varchar(255) NOT NULL, PRIMARY KEY (codditt, tb_codrepc));
ALTER TABLE tabrepc ADD COLUMN IF NOT EXISTS tb_desrepc varchar(50);
ALTER TABLE tabrepc ADD COLUMN IF NOT EXISTS tb_nomepc varchar(255);
ALTER TABLE tabrepc ADD COLUMN IF NOT EXISTS tb_stampd varchar(255);
ALTER TABLE tabrepc ADD COLUMN IF NOT EXISTS tb_note varchar(255);
ALTER TABLE tabrepc ADD COLUMN IF NOT EXISTS tb_numregi integer;
ALTER TABLE tabrepc ADD COLUMN IF NOT EXISTS tb_fittizio varchar(1);
ALTER TABLE tabrepc ADD COLUMN IF NOT EXISTS tb_codcpos integer;
CREATE TABLE IF NOT EXISTS repcpaga (codditt varchar(12));
ALTER TABLE repcpaga ADD COLUMN IF NOT EXISTS pp_codrepc varchar(255);
ALTER TABLE repcpaga ADD COLUMN IF NOT EXISTS pp_codpaga integer;
ALTER TABLE repcpaga ADD COLUMN IF NOT EXISTS pp_contrinc integer;

-- Part 042 (CLE__GPOS): the payment terminals (POS) it drives through a command file and a reply
-- file, with the wait in seconds, the forced-card lock and the payment codes for debit and credit cards.

CREATE TABLE IF NOT EXISTS tabcpos (codditt varchar(12) NOT NULL, tb_codcpos integer NOT NULL, PRIMARY KEY (codditt, tb_codcpos));
ALTER TABLE tabcpos ADD COLUMN IF NOT EXISTS tb_descpos varchar(40);
ALTER TABLE tabcpos ADD COLUMN IF NOT EXISTS tb_filein varchar(255);
ALTER TABLE tabcpos ADD COLUMN IF NOT EXISTS tb_fileout varchar(255);
ALTER TABLE tabcpos ADD COLUMN IF NOT EXISTS tb_timeout integer;
ALTER TABLE tabcpos ADD COLUMN IF NOT EXISTS tb_bloccapaga varchar(1);
ALTER TABLE tabcpos ADD COLUMN IF NOT EXISTS tb_cfgnum1 integer;
ALTER TABLE tabcpos ADD COLUMN IF NOT EXISTS tb_cfgnum2 integer;

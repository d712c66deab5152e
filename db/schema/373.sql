-- Part 373 (CLERECORE, with the members of CLDRECORE.Cassa.vb): the cash point a computer works as
-- (tabrepc: tb_codrepc the cash point, tb_nomepc the real computer that impersonates it) and the
-- open cash-register period (movcassa: the opening movement, mc_causale 'V', not yet taken by a
-- closing, mc_idchiusura 0).
CREATE TABLE IF NOT EXISTS tabrepc (codditt varchar(12) NOT NULL, tb_codrepc varchar(255) NOT NULL, PRIMARY KEY (codditt, tb_codrepc));
ALTER TABLE tabrepc ADD COLUMN IF NOT EXISTS tb_desrepc varchar(50);
ALTER TABLE tabrepc ADD COLUMN IF NOT EXISTS tb_nomepc varchar(255);

CREATE TABLE IF NOT EXISTS movcassa (codditt varchar(12));
ALTER TABLE movcassa ADD COLUMN IF NOT EXISTS mc_progr integer;
ALTER TABLE movcassa ADD COLUMN IF NOT EXISTS mc_codrepc varchar(255);
ALTER TABLE movcassa ADD COLUMN IF NOT EXISTS mc_causale varchar(255);
ALTER TABLE movcassa ADD COLUMN IF NOT EXISTS mc_datmov timestamp;
ALTER TABLE movcassa ADD COLUMN IF NOT EXISTS mc_oramovi numeric(18,6);
ALTER TABLE movcassa ADD COLUMN IF NOT EXISTS mc_idchiusura numeric(18,6);

-- Part 225 (CLDCSHLMA): the tables and columns that its SQL reads and writes. Types from the code;
-- shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anaext (codditt varchar(12));
ALTER TABLE anaext ADD COLUMN IF NOT EXISTS ax_codart varchar(255);
ALTER TABLE anaext ADD COLUMN IF NOT EXISTS ax_matric varchar(255);

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr text;

CREATE TABLE IF NOT EXISTS destdiv (codditt varchar(12), dd_conto integer, dd_coddest integer, PRIMARY KEY (codditt, dd_conto, dd_coddest));
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_coddest integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_conto integer;
ALTER TABLE destdiv ADD COLUMN IF NOT EXISTS dd_nomdest varchar(255);

CREATE TABLE IF NOT EXISTS nnmatrcom (codditt varchar(12));
ALTER TABLE nnmatrcom ADD COLUMN IF NOT EXISTS rlc_codart varchar(50);
ALTER TABLE nnmatrcom ADD COLUMN IF NOT EXISTS rlc_matric varchar(50);
ALTER TABLE nnmatrcom ADD COLUMN IF NOT EXISTS rlc_riga integer;

CREATE TABLE IF NOT EXISTS nnmatrics (codditt varchar(12));
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_codart varchar(255);
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_codartp varchar(255);
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_coddest integer;
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_conto integer;
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_incarass integer;
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_matric varchar(255);

CREATE TABLE IF NOT EXISTS nnmovctra (codditt varchar(12));
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_codart varchar(255);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_matric varchar(255);
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_numcontr integer;
ALTER TABLE nnmovctra ADD COLUMN IF NOT EXISTS nnr_rinnid integer;

CREATE TABLE IF NOT EXISTS nnrinnovi (codditt varchar(12));
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_numcontr integer;
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_rinnid integer;
ALTER TABLE nnrinnovi ADD COLUMN IF NOT EXISTS nnr_statusp varchar(255);

CREATE TABLE IF NOT EXISTS organig (codditt varchar(12), og_progr integer, og_conto integer, PRIMARY KEY (codditt, og_progr));
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_codlead integer;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_descont text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_descont2 text;
ALTER TABLE organig ADD COLUMN IF NOT EXISTS og_tipork varchar(255);

CREATE TABLE IF NOT EXISTS tabaext (codditt varchar(12));
ALTER TABLE tabaext ADD COLUMN IF NOT EXISTS tb_tipork varchar(255);

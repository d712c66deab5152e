-- Part 071 (FRMCSHLMA / FRMCSHLCO, on CLECSHLMA 560 and CLDCSHLMA 225): the columns the serial
-- numbers zoom and the components window show, beside those of 225.sql.

CREATE TABLE IF NOT EXISTS nnmatrics (codditt varchar(12));
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_matricp varchar(255);
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_flsel varchar(1);
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_quant numeric(18,6);
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_note text;
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_numcont integer;
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_dtacqf timestamp;
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_status varchar(255);
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_tipomatr varchar(255);
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_matrprod varchar(255);
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_datman1 timestamp;
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_datman2 timestamp;
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_dtrilascio timestamp;

CREATE TABLE IF NOT EXISTS nnmatrcom (codditt varchar(12));
ALTER TABLE nnmatrcom ADD COLUMN IF NOT EXISTS rlc_codfigl varchar(50);
ALTER TABLE nnmatrcom ADD COLUMN IF NOT EXISTS rlc_desart varchar(255);
ALTER TABLE nnmatrcom ADD COLUMN IF NOT EXISTS rlc_quant numeric(18,6);
ALTER TABLE nnmatrcom ADD COLUMN IF NOT EXISTS rlc_matricf varchar(50);
ALTER TABLE nnmatrcom ADD COLUMN IF NOT EXISTS rlc_note text;
ALTER TABLE nnmatrcom ADD COLUMN IF NOT EXISTS rlc_ultagg timestamp;
ALTER TABLE nnmatrcom ADD COLUMN IF NOT EXISTS rlc_opnome varchar(20);

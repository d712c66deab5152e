-- Part 008 (CLD__NUMG): the tables and columns that its SQL reads and writes. Types from the code;
-- shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS tabmac2 (tb_codmac2 numeric(18,6), PRIMARY KEY (tb_codmac2));
ALTER TABLE tabmac2 ADD COLUMN IF NOT EXISTS tb_codmac2 numeric(18,6);
ALTER TABLE tabmac2 ADD COLUMN IF NOT EXISTS tb_codpcca varchar(255);
ALTER TABLE tabmac2 ADD COLUMN IF NOT EXISTS tb_desmac2 varchar(50);

CREATE TABLE IF NOT EXISTS tabmast (tb_codpcon varchar(50), tb_codmast integer, PRIMARY KEY (tb_codpcon, tb_codmast));
ALTER TABLE tabmast ADD COLUMN IF NOT EXISTS tb_codmast integer;
ALTER TABLE tabmast ADD COLUMN IF NOT EXISTS tb_codpcon varchar(50);
ALTER TABLE tabmast ADD COLUMN IF NOT EXISTS tb_desmast varchar(50);

CREATE TABLE IF NOT EXISTS tabnumg (tb_numtipog varchar(50), tb_numserieg varchar(50), tb_numcodlg integer, tb_note text, PRIMARY KEY (tb_numtipog, tb_numserieg, tb_numcodlg));
ALTER TABLE tabnumg ADD COLUMN IF NOT EXISTS tb_note text;
ALTER TABLE tabnumg ADD COLUMN IF NOT EXISTS tb_numcodlg integer;
ALTER TABLE tabnumg ADD COLUMN IF NOT EXISTS tb_numprogg integer;
ALTER TABLE tabnumg ADD COLUMN IF NOT EXISTS tb_numserieg varchar(50);
ALTER TABLE tabnumg ADD COLUMN IF NOT EXISTS tb_numtipog varchar(50);

CREATE TABLE IF NOT EXISTS tabpcca (tb_codpcca varchar(255), PRIMARY KEY (tb_codpcca));
ALTER TABLE tabpcca ADD COLUMN IF NOT EXISTS tb_codpcca varchar(255);
ALTER TABLE tabpcca ADD COLUMN IF NOT EXISTS tb_despcca varchar(50);

CREATE TABLE IF NOT EXISTS tabpcon (tb_codpcon varchar(50), PRIMARY KEY (tb_codpcon));
ALTER TABLE tabpcon ADD COLUMN IF NOT EXISTS tb_codpcon varchar(50);
ALTER TABLE tabpcon ADD COLUMN IF NOT EXISTS tb_despcon varchar(50);

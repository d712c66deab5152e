-- Part 007 (CLD__NUME): the tables and columns that its SQL reads and writes. Types from the code;
-- shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS codditt varchar(12);

CREATE TABLE IF NOT EXISTS tabanaz (codditt varchar(12), PRIMARY KEY (codditt));
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabanaz ADD COLUMN IF NOT EXISTS tb_azcodpcon varchar(50);

CREATE TABLE IF NOT EXISTS tabcfam (codditt varchar(12), tb_codcfam varchar(255), PRIMARY KEY (codditt, tb_codcfam));
ALTER TABLE tabcfam ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabcfam ADD COLUMN IF NOT EXISTS tb_codcfam varchar(255);
ALTER TABLE tabcfam ADD COLUMN IF NOT EXISTS tb_descfam text;

CREATE TABLE IF NOT EXISTS tabmaca (codditt varchar(12), tb_codmaca numeric(18,6), PRIMARY KEY (codditt, tb_codmaca));
ALTER TABLE tabmaca ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabmaca ADD COLUMN IF NOT EXISTS tb_codmaca numeric(18,6);
ALTER TABLE tabmaca ADD COLUMN IF NOT EXISTS tb_desmaca varchar(50);

CREATE TABLE IF NOT EXISTS tabmast (tb_codpcon varchar(50), tb_codmast integer, PRIMARY KEY (tb_codpcon, tb_codmast));
ALTER TABLE tabmast ADD COLUMN IF NOT EXISTS tb_codmast integer;
ALTER TABLE tabmast ADD COLUMN IF NOT EXISTS tb_codpcon varchar(50);
ALTER TABLE tabmast ADD COLUMN IF NOT EXISTS tb_desmast varchar(50);
ALTER TABLE tabmast ADD COLUMN IF NOT EXISTS tb_tipomast varchar(50);

CREATE TABLE IF NOT EXISTS tabnuma (codditt varchar(12), tb_numtipo varchar(255), tb_numserie bpchar, tb_numcodl integer, PRIMARY KEY (codditt, tb_numtipo, tb_numserie, tb_numcodl));
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_alfpro varchar(255);
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_note text;
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_numcodl integer;
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_numdata timestamp;
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_numdata2 timestamp;
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_numflag varchar(255);
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_numflag2 varchar(50);
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_numprog integer;
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_numprog2 numeric(18,6);
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_numserie bpchar;
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_numtipo varchar(255);
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_numval numeric(18,6);
ALTER TABLE tabnuma ADD COLUMN IF NOT EXISTS tb_numval2 numeric(18,6);
-- A numerator inserted with some columns only (104 CLD__BASE.AggNuma, 197 CLDCGPRIN) takes 0 in the numeric others,
-- which 007 CLD__NUME's save writes back as their text.
ALTER TABLE tabnuma ALTER COLUMN tb_numprog SET DEFAULT 0;
ALTER TABLE tabnuma ALTER COLUMN tb_numprog2 SET DEFAULT 0;
ALTER TABLE tabnuma ALTER COLUMN tb_numval SET DEFAULT 0;
ALTER TABLE tabnuma ALTER COLUMN tb_numval2 SET DEFAULT 0;

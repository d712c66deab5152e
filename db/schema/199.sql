-- Part 199 (CLDMGCLAS): the tables and columns that its SQL reads and writes, in their plainest
-- form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS artclas (codditt varchar(12));
ALTER TABLE artclas ADD COLUMN IF NOT EXISTS acl_codcla numeric(18,6);
ALTER TABLE artclas ADD COLUMN IF NOT EXISTS acl_codcla1 varchar(255);
ALTER TABLE artclas ADD COLUMN IF NOT EXISTS acl_ordin numeric(18,6);

CREATE TABLE IF NOT EXISTS artclas1 (codditt varchar(12));
ALTER TABLE artclas1 ADD COLUMN IF NOT EXISTS acl_codcla1 varchar(255);
ALTER TABLE artclas1 ADD COLUMN IF NOT EXISTS acl_descla1 text;
ALTER TABLE artclas1 ADD COLUMN IF NOT EXISTS ar_codcla1 varchar(255);

CREATE TABLE IF NOT EXISTS artclas2 (codditt varchar(12));
ALTER TABLE artclas2 ADD COLUMN IF NOT EXISTS acl_codcla1 varchar(255);
ALTER TABLE artclas2 ADD COLUMN IF NOT EXISTS acl_codcla2 varchar(255);
ALTER TABLE artclas2 ADD COLUMN IF NOT EXISTS acl_descla2 text;
ALTER TABLE artclas2 ADD COLUMN IF NOT EXISTS ar_codcla1 varchar(255);
ALTER TABLE artclas2 ADD COLUMN IF NOT EXISTS ar_codcla2 varchar(255);

CREATE TABLE IF NOT EXISTS artclas3 (codditt varchar(12));
ALTER TABLE artclas3 ADD COLUMN IF NOT EXISTS acl_codcla1 varchar(255);
ALTER TABLE artclas3 ADD COLUMN IF NOT EXISTS acl_codcla2 varchar(255);
ALTER TABLE artclas3 ADD COLUMN IF NOT EXISTS acl_codcla3 varchar(255);
ALTER TABLE artclas3 ADD COLUMN IF NOT EXISTS acl_descla3 text;
ALTER TABLE artclas3 ADD COLUMN IF NOT EXISTS ar_codcla1 varchar(255);
ALTER TABLE artclas3 ADD COLUMN IF NOT EXISTS ar_codcla2 varchar(255);
ALTER TABLE artclas3 ADD COLUMN IF NOT EXISTS ar_codcla3 varchar(255);

CREATE TABLE IF NOT EXISTS artclas4 (codditt varchar(12));
ALTER TABLE artclas4 ADD COLUMN IF NOT EXISTS acl_codcla1 varchar(255);
ALTER TABLE artclas4 ADD COLUMN IF NOT EXISTS acl_codcla2 varchar(255);
ALTER TABLE artclas4 ADD COLUMN IF NOT EXISTS acl_codcla3 varchar(255);
ALTER TABLE artclas4 ADD COLUMN IF NOT EXISTS acl_codcla4 varchar(255);
ALTER TABLE artclas4 ADD COLUMN IF NOT EXISTS acl_descla4 text;
ALTER TABLE artclas4 ADD COLUMN IF NOT EXISTS ar_codcla1 varchar(255);
ALTER TABLE artclas4 ADD COLUMN IF NOT EXISTS ar_codcla2 varchar(255);
ALTER TABLE artclas4 ADD COLUMN IF NOT EXISTS ar_codcla3 varchar(255);
ALTER TABLE artclas4 ADD COLUMN IF NOT EXISTS ar_codcla4 varchar(255);

CREATE TABLE IF NOT EXISTS artclas5 (codditt varchar(12));
ALTER TABLE artclas5 ADD COLUMN IF NOT EXISTS acl_codcla1 varchar(255);
ALTER TABLE artclas5 ADD COLUMN IF NOT EXISTS acl_codcla2 varchar(255);
ALTER TABLE artclas5 ADD COLUMN IF NOT EXISTS acl_codcla3 varchar(255);
ALTER TABLE artclas5 ADD COLUMN IF NOT EXISTS acl_codcla4 varchar(255);
ALTER TABLE artclas5 ADD COLUMN IF NOT EXISTS acl_codcla5 varchar(255);
ALTER TABLE artclas5 ADD COLUMN IF NOT EXISTS acl_descla5 text;
ALTER TABLE artclas5 ADD COLUMN IF NOT EXISTS ar_codcla1 varchar(255);
ALTER TABLE artclas5 ADD COLUMN IF NOT EXISTS ar_codcla2 varchar(255);
ALTER TABLE artclas5 ADD COLUMN IF NOT EXISTS ar_codcla3 varchar(255);
ALTER TABLE artclas5 ADD COLUMN IF NOT EXISTS ar_codcla4 varchar(255);
ALTER TABLE artclas5 ADD COLUMN IF NOT EXISTS ar_codcla5 varchar(255);

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codcla1 varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codcla2 varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codcla3 varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codcla4 varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codcla5 varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_desint text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_oragg numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ultagg timestamp;

CREATE TABLE IF NOT EXISTS tabling (tb_codling integer, codditt varchar(12), PRIMARY KEY (tb_codling));
ALTER TABLE tabling ADD COLUMN IF NOT EXISTS tb_desling text;

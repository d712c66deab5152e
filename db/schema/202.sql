-- Part 202 (CLDMGPROM): the tables and columns that its SQL reads and writes, in their plainest
-- form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(255), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(255);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr text;

CREATE TABLE IF NOT EXISTS artprom (codditt varchar(12));
ALTER TABLE artprom ADD COLUMN IF NOT EXISTS apr_codart varchar(255);
ALTER TABLE artprom ADD COLUMN IF NOT EXISTS apr_coddpro integer;
ALTER TABLE artprom ADD COLUMN IF NOT EXISTS apr_codtpro numeric(18,6);
ALTER TABLE artprom ADD COLUMN IF NOT EXISTS apr_note text;
ALTER TABLE artprom ADD COLUMN IF NOT EXISTS apr_opnome varchar(255);
ALTER TABLE artprom ADD COLUMN IF NOT EXISTS apr_ultagg timestamp;

CREATE TABLE IF NOT EXISTS tabdpro (codditt varchar(12), tb_coddpro numeric(18,6), PRIMARY KEY (codditt, tb_coddpro));
ALTER TABLE tabdpro ADD COLUMN IF NOT EXISTS tb_desdpro text;

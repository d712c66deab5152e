-- Part 023 (CLDMGCTFO): the tables and columns that its SQL reads and writes, in their
-- plainest form. Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS anagra (codditt varchar(12), an_conto integer, PRIMARY KEY (codditt, an_conto));
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_conto integer;
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_descr1 text;

CREATE TABLE IF NOT EXISTS artest (codditt varchar(12));
ALTER TABLE artest ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE artest ADD COLUMN IF NOT EXISTS ae_clascon integer;
ALTER TABLE artest ADD COLUMN IF NOT EXISTS ae_codartf varchar(255);
ALTER TABLE artest ADD COLUMN IF NOT EXISTS ae_codiva integer;
ALTER TABLE artest ADD COLUMN IF NOT EXISTS ae_codmarc integer;
ALTER TABLE artest ADD COLUMN IF NOT EXISTS ae_famprod varchar(255);
ALTER TABLE artest ADD COLUMN IF NOT EXISTS ae_forn integer;
ALTER TABLE artest ADD COLUMN IF NOT EXISTS ae_gruppo integer;
ALTER TABLE artest ADD COLUMN IF NOT EXISTS ae_sotgru integer;
ALTER TABLE artest ADD COLUMN IF NOT EXISTS ae_ultagg timestamp;

CREATE TABLE IF NOT EXISTS tabcfam (codditt varchar(12), tb_codcfam varchar(255), PRIMARY KEY (codditt, tb_codcfam));
ALTER TABLE tabcfam ADD COLUMN IF NOT EXISTS tb_descfam text;

CREATE TABLE IF NOT EXISTS tabciva (tb_codciva integer, PRIMARY KEY (tb_codciva));
ALTER TABLE tabciva ADD COLUMN IF NOT EXISTS tb_desciva text;

CREATE TABLE IF NOT EXISTS tabcsar (codditt varchar(12), tb_codcsar numeric(18,6), PRIMARY KEY (codditt, tb_codcsar));
ALTER TABLE tabcsar ADD COLUMN IF NOT EXISTS tb_descsar text;

CREATE TABLE IF NOT EXISTS tabgmer (codditt varchar(12), tb_codgmer numeric(18,6), PRIMARY KEY (codditt, tb_codgmer));

CREATE TABLE IF NOT EXISTS tabmarc (codditt varchar(12), tb_codmarc numeric(18,6), PRIMARY KEY (codditt, tb_codmarc));
ALTER TABLE tabmarc ADD COLUMN IF NOT EXISTS tb_desmarc text;

CREATE TABLE IF NOT EXISTS tabsgme (codditt varchar(12), tb_codsgme numeric(18,6), PRIMARY KEY (codditt, tb_codsgme));
ALTER TABLE tabsgme ADD COLUMN IF NOT EXISTS tb_dessgme text;


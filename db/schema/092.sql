-- Part 092: the tables and columns that its SQL reads and writes, in their plainest form.
-- CLDREMOVG: gift card and card movements (movgift), cards, articles of the gift cards.

CREATE TABLE IF NOT EXISTS refites (codditt varchar(12), ret_codtes integer, PRIMARY KEY (codditt, ret_codtes));
ALTER TABLE refites ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE refites ADD COLUMN IF NOT EXISTS ret_codtes integer;
ALTER TABLE refites ADD COLUMN IF NOT EXISTS ret_barcode varchar(50);
ALTER TABLE refites ADD COLUMN IF NOT EXISTS ret_codrett integer;
ALTER TABLE refites ADD COLUMN IF NOT EXISTS ret_destes varchar(50);

CREATE TABLE IF NOT EXISTS movgift (codditt varchar(12), mg_nummov integer, PRIMARY KEY (codditt, mg_nummov));
ALTER TABLE movgift ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE movgift ADD COLUMN IF NOT EXISTS mg_nummov integer;
ALTER TABLE movgift ADD COLUMN IF NOT EXISTS mg_barcode varchar(50);
ALTER TABLE movgift ADD COLUMN IF NOT EXISTS mg_codart varchar(50);
ALTER TABLE movgift ADD COLUMN IF NOT EXISTS mg_valore numeric(18,6);
ALTER TABLE movgift ADD COLUMN IF NOT EXISTS mg_dtinizio timestamp;
ALTER TABLE movgift ADD COLUMN IF NOT EXISTS mg_dtscad timestamp;
ALTER TABLE movgift ADD COLUMN IF NOT EXISTS mg_dtmov timestamp;
ALTER TABLE movgift ADD COLUMN IF NOT EXISTS mg_tipork varchar(1);
ALTER TABLE movgift ADD COLUMN IF NOT EXISTS mg_anno integer;
ALTER TABLE movgift ADD COLUMN IF NOT EXISTS mg_serie varchar(3);
ALTER TABLE movgift ADD COLUMN IF NOT EXISTS mg_numdoc integer;
ALTER TABLE movgift ADD COLUMN IF NOT EXISTS mg_riga integer;
ALTER TABLE movgift ADD COLUMN IF NOT EXISTS mg_fltipo varchar(1);
ALTER TABLE movgift ADD COLUMN IF NOT EXISTS mg_valoreivato numeric(18,6);
ALTER TABLE movgift ADD COLUMN IF NOT EXISTS mg_opnome varchar(20);
ALTER TABLE movgift ADD COLUMN IF NOT EXISTS mg_descr varchar(255);
ALTER TABLE movgift ADD COLUMN IF NOT EXISTS mg_codtes integer;

CREATE TABLE IF NOT EXISTS artico (codditt varchar(12), ar_codart varchar(50), PRIMARY KEY (codditt, ar_codart));
ALTER TABLE artico ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_codart varchar(50);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_descr varchar(50);

CREATE TABLE IF NOT EXISTS articogift (codditt varchar(12), ag_codart varchar(50), PRIMARY KEY (codditt, ag_codart));
ALTER TABLE articogift ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE articogift ADD COLUMN IF NOT EXISTS ag_codart varchar(50);

CREATE TABLE IF NOT EXISTS tabrett (codditt varchar(12), tb_codrett integer, PRIMARY KEY (codditt, tb_codrett));
ALTER TABLE tabrett ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabrett ADD COLUMN IF NOT EXISTS tb_codrett integer;

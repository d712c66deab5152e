-- Part 205: the tables and columns that its SQL reads and writes, in their plainest form.
-- CLDRETIPT: card types (tabrett), their promotion (relinkpt) and catalogue (relinkct) links, their use.

CREATE TABLE IF NOT EXISTS tabrett (codditt varchar(12), tb_codrett integer, PRIMARY KEY (codditt, tb_codrett));
ALTER TABLE tabrett ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabrett ADD COLUMN IF NOT EXISTS tb_codrett integer;

CREATE TABLE IF NOT EXISTS relinkpt (codditt varchar(12), rel_codrett integer, rel_codrepr integer, PRIMARY KEY (codditt, rel_codrett, rel_codrepr));
ALTER TABLE relinkpt ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE relinkpt ADD COLUMN IF NOT EXISTS rel_codrett integer;
ALTER TABLE relinkpt ADD COLUMN IF NOT EXISTS rel_codrepr integer;
ALTER TABLE relinkpt ADD COLUMN IF NOT EXISTS rel_prior integer;

CREATE TABLE IF NOT EXISTS relinkct (codditt varchar(12), rel_codrett integer, rel_codrecp integer, PRIMARY KEY (codditt, rel_codrett, rel_codrecp));
ALTER TABLE relinkct ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE relinkct ADD COLUMN IF NOT EXISTS rel_codrett integer;
ALTER TABLE relinkct ADD COLUMN IF NOT EXISTS rel_codrecp integer;

CREATE TABLE IF NOT EXISTS tabrepr (codditt varchar(12), tb_codrepr integer, PRIMARY KEY (codditt, tb_codrepr));
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_codrepr integer;
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_desrepr varchar(255);
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_datini timestamp;
ALTER TABLE tabrepr ADD COLUMN IF NOT EXISTS tb_datfin timestamp;

CREATE TABLE IF NOT EXISTS tabrecp (codditt varchar(12), tb_codrecp integer, PRIMARY KEY (codditt, tb_codrecp));
ALTER TABLE tabrecp ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabrecp ADD COLUMN IF NOT EXISTS tb_codrecp integer;
ALTER TABLE tabrecp ADD COLUMN IF NOT EXISTS tb_datini timestamp;
ALTER TABLE tabrecp ADD COLUMN IF NOT EXISTS tb_datfin timestamp;

CREATE TABLE IF NOT EXISTS refites (codditt varchar(12), ret_codtes integer, PRIMARY KEY (codditt, ret_codtes));
ALTER TABLE refites ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE refites ADD COLUMN IF NOT EXISTS ret_codtes integer;
ALTER TABLE refites ADD COLUMN IF NOT EXISTS ret_codrett integer;

CREATE TABLE IF NOT EXISTS movgift (codditt varchar(12), mg_nummov integer, PRIMARY KEY (codditt, mg_nummov));
ALTER TABLE movgift ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE movgift ADD COLUMN IF NOT EXISTS mg_codtes integer;

-- Part 422 (CLEMGPROM, for 138 FRMMGPROM/FRMMGARPR): the promotions (tabtpro, one row per promotion
-- with the columns of its grid) and their article details (artprom, keyed by promotion and article,
-- with the detail code of tabdpro). See 202.sql for the columns that CLDMGPROM names.

CREATE TABLE IF NOT EXISTS tabtpro (codditt varchar(12) NOT NULL, tb_codtpro integer NOT NULL, PRIMARY KEY (codditt, tb_codtpro));
ALTER TABLE tabtpro ADD COLUMN IF NOT EXISTS tb_destpro text;
ALTER TABLE tabtpro ADD COLUMN IF NOT EXISTS tb_classe numeric(18,6) DEFAULT 0;
ALTER TABLE tabtpro ADD COLUMN IF NOT EXISTS tb_enne numeric(18,6) DEFAULT 0;
ALTER TABLE tabtpro ADD COLUMN IF NOT EXISTS tb_emme numeric(18,6) DEFAULT 0;
ALTER TABLE tabtpro ADD COLUMN IF NOT EXISTS tb_valsco numeric(18,6) DEFAULT 0;
ALTER TABLE tabtpro ADD COLUMN IF NOT EXISTS tb_perc1 numeric(18,6) DEFAULT 0;
ALTER TABLE tabtpro ADD COLUMN IF NOT EXISTS tb_perc2 numeric(18,6) DEFAULT 0;
ALTER TABLE tabtpro ADD COLUMN IF NOT EXISTS tb_qtasco numeric(18,6) DEFAULT 0;
ALTER TABLE tabtpro ADD COLUMN IF NOT EXISTS tb_implim numeric(18,6) DEFAULT 0;
ALTER TABLE tabtpro ADD COLUMN IF NOT EXISTS tb_qtalim numeric(18,6) DEFAULT 0;
ALTER TABLE tabtpro ADD COLUMN IF NOT EXISTS tb_datagg timestamp;
ALTER TABLE tabtpro ADD COLUMN IF NOT EXISTS tb_datscad timestamp;
ALTER TABLE tabtpro ADD COLUMN IF NOT EXISTS tb_note text;

CREATE TABLE IF NOT EXISTS artprom (codditt varchar(12));
ALTER TABLE artprom ADD COLUMN IF NOT EXISTS apr_codart varchar(255);
ALTER TABLE artprom ADD COLUMN IF NOT EXISTS apr_codtpro numeric(18,6);
ALTER TABLE artprom ADD COLUMN IF NOT EXISTS apr_coddpro integer DEFAULT 0;
CREATE UNIQUE INDEX IF NOT EXISTS artprom_chiave ON artprom (codditt, apr_codtpro, apr_codart);

CREATE TABLE IF NOT EXISTS tabdpro (codditt varchar(12) NOT NULL, tb_coddpro numeric(18,6) NOT NULL, PRIMARY KEY (codditt, tb_coddpro));
ALTER TABLE tabdpro ADD COLUMN IF NOT EXISTS tb_desdpro text;

-- 675 CLDTEBUVE (sales budget of 231 FRMTEBUVE): budget rows, article details, payment details.
CREATE TABLE IF NOT EXISTS budven (codditt varchar(12) NOT NULL, bv_tipork varchar(1) NOT NULL, bv_anno integer NOT NULL,
  bv_mese integer NOT NULL DEFAULT 0, bv_settim integer NOT NULL DEFAULT 0, bv_magaz integer NOT NULL DEFAULT 0,
  bv_codage integer NOT NULL DEFAULT 0, bv_codcfam varchar(50) NOT NULL DEFAULT ' ', bv_conto integer NOT NULL DEFAULT 0,
  bv_codgmer integer NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, bv_tipork, bv_anno, bv_mese, bv_settim, bv_magaz, bv_codage, bv_codcfam, bv_conto, bv_codgmer));
ALTER TABLE budven ADD COLUMN IF NOT EXISTS bv_qtaini numeric(18,6) NOT NULL DEFAULT 0;
ALTER TABLE budven ADD COLUMN IF NOT EXISTS bv_valini numeric(18,6) NOT NULL DEFAULT 0;
ALTER TABLE budven ADD COLUMN IF NOT EXISTS bv_qtarev numeric(18,6) NOT NULL DEFAULT 0;
ALTER TABLE budven ADD COLUMN IF NOT EXISTS bv_valrev numeric(18,6) NOT NULL DEFAULT 0;

CREATE TABLE IF NOT EXISTS budvend (codditt varchar(12) NOT NULL, bvd_tipork varchar(1) NOT NULL, bvd_anno integer NOT NULL,
  bvd_mese integer NOT NULL DEFAULT 0, bvd_settim integer NOT NULL DEFAULT 0, bvd_magaz integer NOT NULL DEFAULT 0,
  bvd_codage integer NOT NULL DEFAULT 0, bvd_codcfam varchar(50) NOT NULL DEFAULT ' ', bvd_conto integer NOT NULL DEFAULT 0,
  bvd_codgmer integer NOT NULL DEFAULT 0, bvd_codart varchar(50) NOT NULL,
  PRIMARY KEY (codditt, bvd_tipork, bvd_anno, bvd_mese, bvd_settim, bvd_magaz, bvd_codage, bvd_codcfam, bvd_conto, bvd_codgmer, bvd_codart));
ALTER TABLE budvend ADD COLUMN IF NOT EXISTS bvd_qtaini numeric(18,6) NOT NULL DEFAULT 0;
ALTER TABLE budvend ADD COLUMN IF NOT EXISTS bvd_valini numeric(18,6) NOT NULL DEFAULT 0;
ALTER TABLE budvend ADD COLUMN IF NOT EXISTS bvd_qtarev numeric(18,6) NOT NULL DEFAULT 0;
ALTER TABLE budvend ADD COLUMN IF NOT EXISTS bvd_valrev numeric(18,6) NOT NULL DEFAULT 0;

CREATE TABLE IF NOT EXISTS budvenp (codditt varchar(12) NOT NULL, bvp_tipork varchar(1) NOT NULL, bvp_anno integer NOT NULL,
  bvp_mese integer NOT NULL DEFAULT 0, bvp_settim integer NOT NULL DEFAULT 0, bvp_magaz integer NOT NULL DEFAULT 0,
  bvp_codage integer NOT NULL DEFAULT 0, bvp_codcfam varchar(50) NOT NULL DEFAULT ' ', bvp_conto integer NOT NULL DEFAULT 0,
  bvp_codgmer integer NOT NULL DEFAULT 0, bvp_giornipag integer NOT NULL DEFAULT 0, bvp_tippaga varchar(1) NOT NULL DEFAULT ' ',
  PRIMARY KEY (codditt, bvp_tipork, bvp_anno, bvp_mese, bvp_settim, bvp_magaz, bvp_codage, bvp_codcfam, bvp_conto, bvp_codgmer, bvp_giornipag, bvp_tippaga));
ALTER TABLE budvenp ADD COLUMN IF NOT EXISTS bvp_perc numeric(18,6) NOT NULL DEFAULT 0;

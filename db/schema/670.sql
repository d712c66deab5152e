-- 670/671 (CLDCXBUDG, CLECXBUDG) for 241 FRMCXBUDG: budget schemas and the budgets of the management control.
CREATE TABLE IF NOT EXISTS caschebut (pbt_codgrua integer NOT NULL DEFAULT 0, pbt_tipork varchar(1) NOT NULL DEFAULT '',
  pbt_codtcdc integer NOT NULL DEFAULT 0, pbt_coddica varchar(255) NOT NULL DEFAULT '', pbt_escompg integer NOT NULL DEFAULT 0,
  pbt_rev integer NOT NULL DEFAULT 0, PRIMARY KEY (pbt_codgrua, pbt_tipork, pbt_codtcdc, pbt_coddica, pbt_escompg, pbt_rev));
ALTER TABLE caschebut ADD COLUMN IF NOT EXISTS pbt_descr varchar(255);
ALTER TABLE caschebut ADD COLUMN IF NOT EXISTS pbt_note text;

ALTER TABLE caschebud ADD COLUMN IF NOT EXISTS pb_formula varchar(255);
ALTER TABLE caschebud ADD COLUMN IF NOT EXISTS pb_tipodatov varchar(1);
ALTER TABLE caschebud ADD COLUMN IF NOT EXISTS pb_gestqtab varchar(1);
ALTER TABLE caschebud ADD COLUMN IF NOT EXISTS pb_unmis varchar(255);

ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_valcon numeric(18,6);
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_qtacon numeric(18,6);
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_note text;
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_dtoracalfp timestamp;
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_dtoracalfc timestamp;
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_dtoracalcons timestamp;

-- company groups, group fiscal years, budget sections and items, allocation drivers
CREATE TABLE IF NOT EXISTS tabgrua (tb_codgrua numeric(18,6), PRIMARY KEY (tb_codgrua));
ALTER TABLE tabgrua ADD COLUMN IF NOT EXISTS tb_desgrua varchar(255);
CREATE TABLE IF NOT EXISTS tabescg (tb_codescg numeric(18,6), PRIMARY KEY (tb_codescg));
ALTER TABLE tabescg ADD COLUMN IF NOT EXISTS tb_desescg varchar(255);
CREATE TABLE IF NOT EXISTS tabscbg (tb_codscbg varchar(255), PRIMARY KEY (tb_codscbg));
ALTER TABLE tabscbg ADD COLUMN IF NOT EXISTS tb_desscbg varchar(255);
ALTER TABLE tabscbg ADD COLUMN IF NOT EXISTS tb_ordin numeric(18,6);
ALTER TABLE tabdriv ADD COLUMN IF NOT EXISTS tb_desdriv varchar(255);

-- Part 421 (CLDMGRCSM, for 133 FRMMGRCSM/FRMMGLIAR): the work table of the minimum stock
-- recalculation (one window's rows by instid, the columns of ARTICO that the list shows) and the
-- columns of the shared tables that its SQL reads and writes.

CREATE TABLE IF NOT EXISTS ttartinvf (codditt varchar(12) NOT NULL, instid integer NOT NULL, ar_codart varchar(255) NOT NULL,
  ar_magaz integer NOT NULL DEFAULT 0, ar_fase integer NOT NULL DEFAULT 0,
  PRIMARY KEY (codditt, instid, ar_codart, ar_magaz, ar_fase));
ALTER TABLE ttartinvf ADD COLUMN IF NOT EXISTS ar_descr text;
ALTER TABLE ttartinvf ADD COLUMN IF NOT EXISTS ar_polriord varchar(1);
ALTER TABLE ttartinvf ADD COLUMN IF NOT EXISTS ar_conver numeric(18,6) DEFAULT 0;
ALTER TABLE ttartinvf ADD COLUMN IF NOT EXISTS ar_qtacon2 numeric(18,6) DEFAULT 0;
ALTER TABLE ttartinvf ADD COLUMN IF NOT EXISTS ar_pesoca numeric(18,6) DEFAULT 0;
ALTER TABLE ttartinvf ADD COLUMN IF NOT EXISTS ar_scomin numeric(18,6) DEFAULT 0;
ALTER TABLE ttartinvf ADD COLUMN IF NOT EXISTS ar_rrfence numeric(18,6) DEFAULT 0;
ALTER TABLE ttartinvf ADD COLUMN IF NOT EXISTS ar_minord numeric(18,6) DEFAULT 0;
ALTER TABLE ttartinvf ADD COLUMN IF NOT EXISTS ar_scomax numeric(18,6) DEFAULT 0;
ALTER TABLE ttartinvf ADD COLUMN IF NOT EXISTS ar_misura1 numeric(18,6) DEFAULT 0;
ALTER TABLE ttartinvf ADD COLUMN IF NOT EXISTS ar_misura2 numeric(18,6) DEFAULT 0;
ALTER TABLE ttartinvf ADD COLUMN IF NOT EXISTS ar_misura3 numeric(18,6) DEFAULT 0;
ALTER TABLE ttartinvf ADD COLUMN IF NOT EXISTS ar_ricar1 numeric(18,6) DEFAULT 0;
ALTER TABLE ttartinvf ADD COLUMN IF NOT EXISTS ar_ricar2 numeric(18,6) DEFAULT 0;
ALTER TABLE ttartinvf ADD COLUMN IF NOT EXISTS ar_pesonet numeric(18,6) DEFAULT 0;
ALTER TABLE ttartinvf ADD COLUMN IF NOT EXISTS ar_volume numeric(18,6) DEFAULT 0;
ALTER TABLE ttartinvf ADD COLUMN IF NOT EXISTS xx_magaz text;
ALTER TABLE ttartinvf ADD COLUMN IF NOT EXISTS xx_fase text;

ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_polriord varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_scomin numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_scomax numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_minord numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_rrfence numeric(18,6);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ultagg timestamp;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_opnome varchar(255);
ALTER TABLE artmaga ADD COLUMN IF NOT EXISTS am_scomin numeric(18,6);
ALTER TABLE artmaga ADD COLUMN IF NOT EXISTS am_ultagg timestamp;
ALTER TABLE artmaga ADD COLUMN IF NOT EXISTS am_opnome varchar(255);
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_scacli smallint;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_scapro smallint;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_scavar smallint;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_datord timestamp;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_datcons timestamp;
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_quaeva numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_flevas varchar(1);

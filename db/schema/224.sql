-- Part 224 (CLEMGRIPC on CLDMGRIPC, part 286): the cost spreading into price lists. It reads the
-- articles with their weight (ar_catlifo), the stock movements with their documents and reasons,
-- the budget and the open orders, and closes and writes the work code's conditions in listini.

ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_catlifo smallint;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_inesaur varchar(1);
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_ultfase integer;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_conver numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_codart varchar(255);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_quant numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_valore numeric(18,6);
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_magaz integer;
ALTER TABLE movmag ADD COLUMN IF NOT EXISTS mm_causale integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_datdoc timestamp;
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE tabcaum ADD COLUMN IF NOT EXISTS tb_esist smallint;

CREATE TABLE IF NOT EXISTS cabudget (codditt varchar(12) NOT NULL, bu_tipork varchar(1), bu_codart varchar(50), bu_anno integer, bu_mese integer, bu_qta numeric(18,6));
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_tipork varchar(1);
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_codart varchar(50);
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_anno integer;
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_mese integer;
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_qta numeric(18,6);

ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_tipork varchar(1);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_codart varchar(50);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_quant numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_quaeva numeric(18,6);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_flevas varchar(1);
ALTER TABLE movord ADD COLUMN IF NOT EXISTS mo_datcons timestamp;

CREATE TABLE IF NOT EXISTS listini (codditt varchar(12));
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codart varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codlavo integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_conto integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_coddest integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codvalu integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_tipo varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_listino integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_unmis varchar(255);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_datagg timestamp;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_datscad timestamp;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_prezzo numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_daquant numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_aquant numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_perqta numeric(18,6);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_note text;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_netto varchar(50);
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_fase integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_ultagg timestamp;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codcas varchar(255);

CREATE TABLE IF NOT EXISTS tablavo (codditt varchar(12) NOT NULL, tb_codlavo numeric(18,6) NOT NULL);
ALTER TABLE tablavo ADD COLUMN IF NOT EXISTS tb_deslavo text;
CREATE TABLE IF NOT EXISTS tabpeac (codditt varchar(12) NOT NULL, tb_codpeac integer NOT NULL, PRIMARY KEY (codditt, tb_codpeac));
ALTER TABLE tabpeac ADD COLUMN IF NOT EXISTS tb_listcstd integer;

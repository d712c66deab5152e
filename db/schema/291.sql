-- 291 CLDCGBICE (data of the balance-sheet export, 048).
-- Work table of the balances, one instance (instid) per run.
CREATE TABLE IF NOT EXISTS tsaldi (codditt varchar(12), instid integer, sa_sotcon integer, PRIMARY KEY (codditt, instid, sa_sotcon));
ALTER TABLE tsaldi ADD COLUMN IF NOT EXISTS sa_descr text;
ALTER TABLE tsaldi ADD COLUMN IF NOT EXISTS sa_tipo varchar(1);
ALTER TABLE tsaldi ADD COLUMN IF NOT EXISTS sa_dessez varchar(50);
ALTER TABLE tsaldi ADD COLUMN IF NOT EXISTS sa_saldo numeric(18,6);
ALTER TABLE tsaldi ADD COLUMN IF NOT EXISTS sa_mastro numeric(18,6);
-- The items of the statements: vr_codtric -1 CEE, -2 reclassified, above 0 a type of tabtric;
-- vr_dessez is the marker in column A of the model (its first letter the section A, B, C, D).
CREATE TABLE IF NOT EXISTS vociric (vr_codtric integer, vr_codvoce integer, PRIMARY KEY (vr_codtric, vr_codvoce));
ALTER TABLE vociric ADD COLUMN IF NOT EXISTS vr_dessez varchar(50);
ALTER TABLE vociric ADD COLUMN IF NOT EXISTS vr_descr varchar(100);
-- Function accounts and their items per reclassification type.
CREATE TABLE IF NOT EXISTS anatric (codditt varchar(12));
ALTER TABLE anatric ADD COLUMN IF NOT EXISTS ant_conto integer;
ALTER TABLE anatric ADD COLUMN IF NOT EXISTS ant_codtric numeric(18,6);
ALTER TABLE anatric ADD COLUMN IF NOT EXISTS ant_kpcrd integer;
ALTER TABLE anatric ADD COLUMN IF NOT EXISTS ant_kpcra integer;
-- The general ledger as the totals read it.
CREATE TABLE IF NOT EXISTS prinot (codditt varchar(12));
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_conto integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_escomp integer;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_datreg timestamp;
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_darave varchar(1);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_importo numeric(18,2);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_integr varchar(1);
ALTER TABLE prinot ADD COLUMN IF NOT EXISTS pn_chiusecb varchar(1);
-- The company's register numbers (REI, CCIAA).
CREATE TABLE IF NOT EXISTS anaditau (codditt varchar(12), PRIMARY KEY (codditt));
ALTER TABLE anaditau ADD COLUMN IF NOT EXISTS au_reinum varchar(20);
ALTER TABLE anaditau ADD COLUMN IF NOT EXISTS au_reidata varchar(10);
ALTER TABLE anaditau ADD COLUMN IF NOT EXISTS au_cciaanum varchar(20);
ALTER TABLE anaditau ADD COLUMN IF NOT EXISTS au_cciaadata varchar(10);

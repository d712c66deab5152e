-- Part 299 (CLDCGRIEF, the data class of 049 CLECGRIEF): grouping of open instalments.
-- The posting reason of the groupings (TABPECG record 1), the chart a reason belongs to.
ALTER TABLE tabpecg ADD COLUMN IF NOT EXISTS tb_cauraggef integer;
ALTER TABLE tabcauc ADD COLUMN IF NOT EXISTS tb_codpcon varchar(3);
-- The bank lines and invoice amount that a new grouped instalment carries.
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_banc1 varchar(50);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_banc2 varchar(50);
ALTER TABLE scaden ADD COLUMN IF NOT EXISTS sc_impfat numeric(18,6);
-- ttstrief: the instalments that one grouping run (instid) wrote.
CREATE TABLE IF NOT EXISTS ttstrief (codditt varchar(12), instid integer, sc_conto integer, sc_annpar integer, sc_alfpar varchar(255), sc_numpar integer, sc_numrata integer);
ALTER TABLE ttstrief ADD COLUMN IF NOT EXISTS sc_datreg timestamp;
ALTER TABLE ttstrief ADD COLUMN IF NOT EXISTS sc_numreg integer;
ALTER TABLE ttstrief ADD COLUMN IF NOT EXISTS sc_importo numeric(18,2);

-- Part 120 (CLETXIEDF): columns its export of the chart of accounts reads beyond those of 178
-- (CLDTXIEDF), and the analytic budgets that CLDTXIEDF.EsisteBudget looks for.

ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_cin varchar(1);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_prefiban varchar(4);
ALTER TABLE abi ADD COLUMN IF NOT EXISTS abiabi varchar(5);
ALTER TABLE abi ADD COLUMN IF NOT EXISTS abicodalf varchar(11);

CREATE TABLE IF NOT EXISTS cabudget (codditt varchar(12));
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_tipork varchar(255);
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_codcena integer;
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_codcfam varchar(255);
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_commeca integer;
ALTER TABLE cabudget ADD COLUMN IF NOT EXISTS bu_escomp numeric(18,6);

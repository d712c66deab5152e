-- Part 491 (CLDRESCCL, the customer card of the points of sale, for 490 CLERESCCL and 168 FRMRESCCL):
-- the payment and the allowance of a customer's cash movement (movcassa mc_conto, causes I/E),
-- shown in its grid. The other tables (prinot, testmag, anagra, tabpaga, tabcauc, tabcaus,
-- tabvalu, regprop) come from the parts that name them first.
CREATE TABLE IF NOT EXISTS movcassa (codditt varchar(12));
ALTER TABLE movcassa ADD COLUMN IF NOT EXISTS mc_codpaga integer;
ALTER TABLE movcassa ADD COLUMN IF NOT EXISTS mc_abbuono varchar(1);

-- 241 FRMCXNUBU, FRMCXSESC (budgets of the management control): a customer's entity type.
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codtcdc integer;
-- 241 FRMCXSESC: an article phase's entity type.
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_codtcdc integer;

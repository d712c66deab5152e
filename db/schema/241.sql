-- 241 FRMCXNUBU, FRMCXSESC (budgets of the management control): a customer's entity type.
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codtcdc integer;

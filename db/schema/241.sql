-- 241 FRMCXNUBU, FRMCXSESC (budgets of the management control): a customer's entity type.
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_codtcdc integer;
-- 241 FRMCXSESC: an article phase's entity type.
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_codtcdc integer;
-- 016 CLDCPCONP (the configurator's copy of a neutral article's phases), 154 CLDCXRIBA: an article phase's dimension codes, as
-- the article's (ar_coddica, ar_coddicv).
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_coddica varchar(255);
ALTER TABLE artfasi ADD COLUMN IF NOT EXISTS af_coddicv varchar(255);

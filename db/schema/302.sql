-- Part 302 (CLECGDCST, the credit check, on 185 CLDCGDCST).
-- The credit limit of an account, and the block the check sets.
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_fido numeric(18,6);
ALTER TABLE anagra ADD COLUMN IF NOT EXISTS an_blocco varchar(1);
-- td_tipork is a column of the order header (testord); a copy on the order rows (movord, from
-- 024.sql) makes the open-orders query of CLDCGDCST.GetOrdiniDaEvadere, which joins the two and
-- names td_tipork unqualified, ambiguous. The rows carry mo_tipork.
ALTER TABLE movord DROP COLUMN IF EXISTS td_tipork;

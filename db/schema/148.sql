-- Part 148 (FRMVEPNSX, the accruals of the delivery notes, on 516 CLEVEPNSX): the columns its
-- reads need that the other parts' files don't give. Types from the code.

-- The kinds of note (tabtpbf) of the customers' and the suppliers' returns, in the sales settings.
ALTER TABLE tabpeve ADD COLUMN IF NOT EXISTS tb_tpbfrescli integer;
ALTER TABLE tabpeve ADD COLUMN IF NOT EXISTS tb_tpbfresfor integer;

-- ANAGRAS, the general ledger accounts the window checks its accounts against: the accounts of
-- anagra that are no customer or supplier (an_tipo 'S'), keyed by the account after the company.
CREATE OR REPLACE VIEW anagras AS SELECT codditt, an_conto, an_descr1, an_tipo FROM anagra WHERE an_tipo = 'S';

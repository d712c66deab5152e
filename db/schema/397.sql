-- Part 397 (CLEXXLIST, with 140 CLDXXLIST): listini as the price lists control writes it.
CREATE TABLE IF NOT EXISTS listini (codditt varchar(12));
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_progr integer;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_ultagg timestamp;
ALTER TABLE listini ADD COLUMN IF NOT EXISTS lc_codcas varchar(255);
-- lc_codart is a column of listini: on artico (174.sql) it made the article join of
-- CLDXXLIST.GetData ("AND lc_codart = ...") ambiguous.
ALTER TABLE artico DROP COLUMN IF EXISTS lc_codart;

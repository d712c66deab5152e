-- Part 132 (CLECRGSOF, the quotations) through its members of the common entity (267,
-- CLELBMENU.Promozioni.vb): the article texts by language (artling, a table designed here: the code
-- names none) and the suppliers' catalogue columns an article is made from.
CREATE TABLE IF NOT EXISTS artling (codditt varchar(12), arl_codart varchar(255), arl_codling integer,
  arl_descr text, arl_desint text, arl_note text, PRIMARY KEY (codditt, arl_codart, arl_codling));
CREATE TABLE IF NOT EXISTS artest (ae_codart varchar(255));
ALTER TABLE artest ADD COLUMN IF NOT EXISTS ae_descr text;
ALTER TABLE artest ADD COLUMN IF NOT EXISTS ae_desint text;
ALTER TABLE artest ADD COLUMN IF NOT EXISTS ae_unmis varchar(10);

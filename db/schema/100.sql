-- 100 CLEDBAVST (production progress posting): the article's second Intrastat unit, which
-- CLELBMENU.ConvQuantUMIntra2 (267_SytaVan/src/CLELBMENU.UMIntrastat.vb) reads for the load rows.
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_umintra2 varchar(3);
-- The head of the production load that the posting (SettaTestataT) copies from the production order's (the picking
-- notes' heads, testprb, keep the columns of testmag).
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_conto2 integer;
ALTER TABLE testprb ADD COLUMN IF NOT EXISTS tm_conto2 integer;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_impprov numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_totomag numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_datpar timestamp;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_bolliv numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_speincv numeric(18,6);
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_ccambiati integer;

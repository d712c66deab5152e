-- 100 CLEDBAVST (production progress posting): the article's second Intrastat unit, which
-- CLELBMENU.ConvQuantUMIntra2 (267_SytaVan/src/CLELBMENU.p100.vb) reads for the load rows.
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_umintra2 varchar(3);

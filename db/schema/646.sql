-- 646 CLEORGNNO (and 585 CLEORGSOR.ScriviMotransPerCreaNota): the rows of a customer commitment
-- with a quantity to pick (mo_qtadaass), one instance (instid) per note made.
CREATE TABLE IF NOT EXISTS motrans (codditt varchar(12), instid integer);
ALTER TABLE motrans ADD COLUMN IF NOT EXISTS mo_qtadaass numeric(18,6);
ALTER TABLE motrans ADD COLUMN IF NOT EXISTS mo_unmis varchar(3);
ALTER TABLE motrans ADD COLUMN IF NOT EXISTS mo_scont1 numeric(18,6);
ALTER TABLE motrans ADD COLUMN IF NOT EXISTS mo_scont2 numeric(18,6);
ALTER TABLE motrans ADD COLUMN IF NOT EXISTS mo_scont3 numeric(18,6);

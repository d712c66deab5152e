-- 655 CLDDBTRDB: what the bill-of-materials explosion reads beyond 147 (distbas, movdis, cicli):
-- the phase's subcontracting data, its quantity basis and drawing, the bought flag of articles.
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_perqta numeric(18,6) DEFAULT 1;
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_costopz numeric(18,6) DEFAULT 0;
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_codterz integer DEFAULT 0;
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_disegno varchar(30);
ALTER TABLE cicli ADD COLUMN IF NOT EXISTS dd_note text;
ALTER TABLE movdis ADD COLUMN IF NOT EXISTS md_note text;
ALTER TABLE artico ADD COLUMN IF NOT EXISTS ar_makebuy varchar(1);

-- 535 CLDORHLMO (the zoom of the order lines to fulfil, 164 FRMORHLMO): the head's counterpart reference.
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_annpar integer DEFAULT 0;
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_alfpar varchar(3) DEFAULT ' ';
ALTER TABLE testord ADD COLUMN IF NOT EXISTS td_numpar integer DEFAULT 0;

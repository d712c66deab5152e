-- Parts 570-573 (the sales documents window FRMVEBOLL of 141 and its dialogs): the columns the window
-- reads that no other part's file holds. tabpeve: the names of the two calculated stock columns.
ALTER TABLE tabpeve ADD COLUMN IF NOT EXISTS tb_nomecol1 varchar(255);
ALTER TABLE tabpeve ADD COLUMN IF NOT EXISTS tb_nomecol2 varchar(255);

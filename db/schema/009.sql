-- Part 009 (CLD__SBSL): the tables and columns that its SQL reads and writes. Types from the code;
-- shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS sbslog (frm__menu_x numeric(18,6));
ALTER TABLE sbslog ADD COLUMN IF NOT EXISTS frm__menu_x numeric(18,6);
ALTER TABLE sbslog ADD COLUMN IF NOT EXISTS sb_child varchar(50);
ALTER TABLE sbslog ADD COLUMN IF NOT EXISTS sb_devicename varchar(100);
ALTER TABLE sbslog ADD COLUMN IF NOT EXISTS sb_evento varchar(10);
ALTER TABLE sbslog ADD COLUMN IF NOT EXISTS sb_ultagg timestamp;
ALTER TABLE sbslog ADD COLUMN IF NOT EXISTS sb_user varchar(50);

-- Part 113 (CLD__UICF): the tables and columns that its SQL reads and writes, in their plainest form.
-- Types from the code; shared tables merge with the other parts' files.

CREATE TABLE IF NOT EXISTS menupop (mnlivello integer, mnliv1 integer, mnliv2 integer, mnliv3 integer, mnprogr varchar(50), PRIMARY KEY (mnlivello, mnliv1, mnliv2, mnliv3));

CREATE TABLE IF NOT EXISTS regdir (codditt varchar(12), rd_liv1 varchar(50), rd_liv2 varchar(50), rd_liv3 varchar(50), rd_idut varchar(20), rd_nomprop varchar(100), PRIMARY KEY (codditt, rd_liv1, rd_liv2, rd_liv3, rd_idut, rd_nomprop));
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS rd_dipaz varchar(1);
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS rd_diptdoc varchar(1);
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS rd_diput varchar(1);
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS rd_liv1 varchar(50);
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS rd_liv2 varchar(50);
ALTER TABLE regdir ADD COLUMN IF NOT EXISTS rd_liv3 varchar(50);

CREATE TABLE IF NOT EXISTS regprop (rp_liv1 varchar(255), rp_liv2 varchar(255), rp_liv3 varchar(255), rp_idut varchar(50), rp_nomprop varchar(255), PRIMARY KEY (rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_nomprop));
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_liv1 varchar(255);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_nomprop varchar(255);
ALTER TABLE regprop ADD COLUMN IF NOT EXISTS rp_valprop text;

CREATE TABLE IF NOT EXISTS uiconf (ui_db varchar(255), ui_ditta varchar(255), ui_tipodoc varchar(255), ui_child varchar(255), ui_form varchar(255), ui_opnome varchar(255), ui_ruolo varchar(255), ui_codling integer, ui_ctrltype varchar(255), ui_ctrlname varchar(255), ui_gridcol varchar(255), ui_comboitem varchar(255), ui_nomprop varchar(255), PRIMARY KEY (ui_db, ui_ditta, ui_tipodoc, ui_child, ui_form, ui_opnome, ui_ruolo, ui_codling, ui_ctrltype, ui_ctrlname, ui_gridcol, ui_comboitem, ui_nomprop));
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_child varchar(255);
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_codling integer;
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_comboitem varchar(255);
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_ctrlname varchar(255);
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_ctrltype varchar(255);
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_db varchar(255);
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_ditta varchar(255);
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_form varchar(255);
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_gridcol varchar(255);
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_nomprop varchar(255);
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_opnome varchar(255);
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_parent text;
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_progr integer;
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_ruolo varchar(255);
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_script text;
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_tipodoc varchar(255);
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_usascript varchar(1);
ALTER TABLE uiconf ADD COLUMN IF NOT EXISTS ui_valprop text;

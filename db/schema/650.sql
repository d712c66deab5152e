-- Parts 650/651 (CLECSSTAA, CLDCSSTAA): the service statistics of FRMCSSTAA (072). Its SQL reads
-- tables the other parts' files make (nnchiam, attprevc, attconsc, nnricambi, nnmatrics,
-- nncontras, nnrinnovi, nnmovctra, leads, anagra, testmag, organig, ttsubqcrm, nnprepag, tabifil);
-- the conditions of a saved filter (movifil) hold, besides its key, the control, its value and
-- lock and, for a grid cell, the key column and value of its row and the column of the value.

CREATE TABLE IF NOT EXISTS movifil (mo_child varchar(255));
ALTER TABLE movifil ADD COLUMN IF NOT EXISTS mo_codifil numeric(18,6);
ALTER TABLE movifil ADD COLUMN IF NOT EXISTS mo_form varchar(255);
ALTER TABLE movifil ADD COLUMN IF NOT EXISTS mo_ordin numeric(18,6);
ALTER TABLE movifil ADD COLUMN IF NOT EXISTS mo_control varchar(255);
ALTER TABLE movifil ADD COLUMN IF NOT EXISTS mo_valore text;
ALTER TABLE movifil ADD COLUMN IF NOT EXISTS mo_locked varchar(1);
ALTER TABLE movifil ADD COLUMN IF NOT EXISTS mo_colkeyname varchar(255);
ALTER TABLE movifil ADD COLUMN IF NOT EXISTS mo_colkeyvalue varchar(255);
ALTER TABLE movifil ADD COLUMN IF NOT EXISTS mo_colvalue varchar(255);

-- The window reserves an instance of the work table of serial numbers (TTNNMATRICS) on Load; no
-- code of these parts fills it, so it holds only its key here.
CREATE TABLE IF NOT EXISTS ttnnmatrics (codditt varchar(12), instid integer);
ALTER TABLE ttnnmatrics ADD COLUMN IF NOT EXISTS codditt varchar(12);
ALTER TABLE ttnnmatrics ADD COLUMN IF NOT EXISTS instid integer;
ALTER TABLE ttnnmatrics ADD COLUMN IF NOT EXISTS rl_codart varchar(255);
ALTER TABLE ttnnmatrics ADD COLUMN IF NOT EXISTS rl_matric varchar(255);
-- The fields FRMCSSTAA's record selection names for its reports BSCSSTA* (the spare part's article,
-- kind and confirmation, the further operators of an activity done, a serial's disposal date, the
-- contract's flags).
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_codart varchar(255);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_tipoadde varchar(1);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_conferm varchar(1);
ALTER TABLE nnmatrics ADD COLUMN IF NOT EXISTS rl_dtdisin timestamp;
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_flag1 varchar(1);
ALTER TABLE nncontras ADD COLUMN IF NOT EXISTS nnc_flag2 varchar(1);
DO $$
BEGIN
  FOR i IN 1..8 LOOP
    EXECUTE format('ALTER TABLE attconsc ADD COLUMN IF NOT EXISTS ac_opinc%s integer', i);
  END LOOP;
END $$;
-- The spare parts' lines as FRMCSDET3 and FRMCSGR11 show them, and the SLA hours of the contract types (FRMCSGRA9).
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_descr varchar(255);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_desint varchar(255);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_note text;
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_unmis varchar(3);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_quant numeric(18,6) DEFAULT 0;
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_prezzo numeric(18,6) DEFAULT 0;
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_valore numeric(18,6) DEFAULT 0;
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_unmisfa varchar(3);
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_quantfa numeric(18,6) DEFAULT 0;
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_prezzofa numeric(18,6) DEFAULT 0;
ALTER TABLE nnricambi ADD COLUMN IF NOT EXISTS ri_matric varchar(255);
ALTER TABLE tabtsla ADD COLUMN IF NOT EXISTS tb_ggore varchar(1);
ALTER TABLE tabtsla ADD COLUMN IF NOT EXISTS tb_contfest varchar(1);
ALTER TABLE tabtsla ADD COLUMN IF NOT EXISTS tb_dal1 numeric(18,6) DEFAULT 0;
ALTER TABLE tabtsla ADD COLUMN IF NOT EXISTS tb_al1 numeric(18,6) DEFAULT 0;
ALTER TABLE tabtsla ADD COLUMN IF NOT EXISTS tb_dal2 numeric(18,6) DEFAULT 0;
ALTER TABLE tabtsla ADD COLUMN IF NOT EXISTS tb_al2 numeric(18,6) DEFAULT 0;

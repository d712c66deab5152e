-- 520/521 (CLDDBNMRP / CLEDBNMRP, for 126 FRMDBNMRP, the MRP navigation): tables designed here, since
-- the code names none but the print's work table.
-- ttallmrp: the allocations an MRP run leaves, one row per quantity of a supply line (ds side: stock,
-- supplier/production/transfer orders or their proposals) given to a requirement line (fa side:
-- customer/job commitments, production lists, implicit needs, tasks, production/transfer
-- commitments or their proposals, or free stock). A document line is tipork/anno/serie/numord/riga
-- (movord), a proposal numord 0 with progrol (ordlist); instid is the run (the task runs of the
-- "T" opening).
CREATE TABLE IF NOT EXISTS ttallmrp (codditt varchar(12), tta_progr integer, PRIMARY KEY (codditt, tta_progr));
ALTER TABLE ttallmrp ADD COLUMN IF NOT EXISTS instid integer DEFAULT 0;
ALTER TABLE ttallmrp ADD COLUMN IF NOT EXISTS tta_codart varchar(50) DEFAULT ' ';
ALTER TABLE ttallmrp ADD COLUMN IF NOT EXISTS tta_fase integer DEFAULT 0;
ALTER TABLE ttallmrp ADD COLUMN IF NOT EXISTS tta_tctaglia varchar(5) DEFAULT ' ';
ALTER TABLE ttallmrp ADD COLUMN IF NOT EXISTS tta_indicetaglia integer DEFAULT 0;
ALTER TABLE ttallmrp ADD COLUMN IF NOT EXISTS tta_codmaga integer DEFAULT 0;
ALTER TABLE ttallmrp ADD COLUMN IF NOT EXISTS tta_commeca integer DEFAULT 0;
ALTER TABLE ttallmrp ADD COLUMN IF NOT EXISTS tta_quant numeric(18,6) DEFAULT 0;
ALTER TABLE ttallmrp ADD COLUMN IF NOT EXISTS tta_dstipork varchar(1) DEFAULT ' ';
ALTER TABLE ttallmrp ADD COLUMN IF NOT EXISTS tta_dsanno integer DEFAULT 0;
ALTER TABLE ttallmrp ADD COLUMN IF NOT EXISTS tta_dsserie varchar(3) DEFAULT ' ';
ALTER TABLE ttallmrp ADD COLUMN IF NOT EXISTS tta_dsnumord integer DEFAULT 0;
ALTER TABLE ttallmrp ADD COLUMN IF NOT EXISTS tta_dsriga integer DEFAULT 0;
ALTER TABLE ttallmrp ADD COLUMN IF NOT EXISTS tta_dsprogrol integer DEFAULT 0;
ALTER TABLE ttallmrp ADD COLUMN IF NOT EXISTS tta_dsdatcons timestamp;
ALTER TABLE ttallmrp ADD COLUMN IF NOT EXISTS tta_fatipork varchar(1) DEFAULT ' ';
ALTER TABLE ttallmrp ADD COLUMN IF NOT EXISTS tta_faanno integer DEFAULT 0;
ALTER TABLE ttallmrp ADD COLUMN IF NOT EXISTS tta_faserie varchar(3) DEFAULT ' ';
ALTER TABLE ttallmrp ADD COLUMN IF NOT EXISTS tta_fanumord integer DEFAULT 0;
ALTER TABLE ttallmrp ADD COLUMN IF NOT EXISTS tta_fariga integer DEFAULT 0;
ALTER TABLE ttallmrp ADD COLUMN IF NOT EXISTS tta_faprogrol integer DEFAULT 0;
ALTER TABLE ttallmrp ADD COLUMN IF NOT EXISTS tta_fataskid integer DEFAULT 0;
ALTER TABLE ttallmrp ADD COLUMN IF NOT EXISTS tta_fadatcons timestamp;
-- ttstnmrp: the flow of one document that the print and the drawing read (one instance per window).
CREATE TABLE IF NOT EXISTS ttstnmrp (codditt varchar(12), instid integer, tts_id integer, PRIMARY KEY (codditt, instid, tts_id));
ALTER TABLE ttstnmrp ADD COLUMN IF NOT EXISTS tts_idparent integer DEFAULT 0;
ALTER TABLE ttstnmrp ADD COLUMN IF NOT EXISTS tts_liv integer DEFAULT 0;
ALTER TABLE ttstnmrp ADD COLUMN IF NOT EXISTS tts_idnodo varchar(20) DEFAULT ' ';
ALTER TABLE ttstnmrp ADD COLUMN IF NOT EXISTS tts_numprogr integer DEFAULT 0;
ALTER TABLE ttstnmrp ADD COLUMN IF NOT EXISTS tts_tipork varchar(10) DEFAULT ' ';
ALTER TABLE ttstnmrp ADD COLUMN IF NOT EXISTS tts_query text DEFAULT ' ';
ALTER TABLE ttstnmrp ADD COLUMN IF NOT EXISTS tts_note text DEFAULT ' ';
ALTER TABLE ttstnmrp ADD COLUMN IF NOT EXISTS tts_descr text DEFAULT ' ';
ALTER TABLE ttstnmrp ADD COLUMN IF NOT EXISTS tts_quant numeric(18,6) DEFAULT 0;

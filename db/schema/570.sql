-- Parts 570-573 (the sales documents window FRMVEBOLL of 141 and its dialogs): the columns the window
-- reads that no other part's file holds. tabpeve: the names of the two calculated stock columns.
ALTER TABLE tabpeve ADD COLUMN IF NOT EXISTS tb_nomecol1 varchar(255);
ALTER TABLE tabpeve ADD COLUMN IF NOT EXISTS tb_nomecol2 varchar(255);
-- lavcent: the work-centre rows of a production load (FRMVELAVC, CLEVEBOLL's load and save of a
-- document "T"): the columns of its grid and of the document's checks (times, costs, values, the
-- grouped document they come from, lce_g*).
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_ciclo varchar(255);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_cicloriga numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_cmacora numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_cmacoratt numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_contocontr integer;
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_flcom varchar(1);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_flelab varchar(1);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_flrip varchar(1);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_gtipork varchar(1);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_ganno numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_gserie varchar(3);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_gnumdoc numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_griga numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_grigaa numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_grflevas varchar(1);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_grqtaeva numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_grqtaevasca numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_grtatteva numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_grteseeva numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_operatte numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_operese numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_pagaora numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_pagaoratt numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_progr numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_qtadisimp numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_stato varchar(1);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_stop timestamp;
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_subcommeca varchar(255);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_tempatte numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_tempattees numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_tempatteu numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_tempese numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_tempesees numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_tempeseu numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_unlav varchar(3);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_valmo numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_valore numeric(18,6);
ALTER TABLE lavcent ADD COLUMN IF NOT EXISTS lce_valorev numeric(18,6);
-- tabtpbf: the extra-EU invoice flag that the save of a received document reads.
ALTER TABLE tabtpbf ADD COLUMN IF NOT EXISTS tb_fattextrc varchar(1);

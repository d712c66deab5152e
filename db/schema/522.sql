-- 522 (CLEXXFLDO, for 167 NTSXXFLDO): the flow's work tables of 037 (CLDXXFLDO) as the control reads
-- them: node ids, levels, object kinds and link attributes are whole numbers (the control names and
-- picks its nodes by their text, "ceNodo_" & id, and by tipoogg "1".."8"); a node's notes are
-- several lines.
ALTER TABLE ttfldonod ALTER COLUMN ttn_nodoid TYPE integer;
ALTER TABLE ttfldonod ALTER COLUMN ttn_livello TYPE integer;
ALTER TABLE ttfldonod ALTER COLUMN ttn_tipoogg TYPE integer;
ALTER TABLE ttfldonod ALTER COLUMN ttn_attrib TYPE integer;
ALTER TABLE ttfldonod ALTER COLUMN ttn_annpar TYPE integer;
ALTER TABLE ttfldonod ALTER COLUMN ttn_note TYPE text;
ALTER TABLE ttfldonod ALTER COLUMN ttn_desconto TYPE text;
ALTER TABLE ttfldolin ALTER COLUMN ttl_nodoidl TYPE integer;
ALTER TABLE ttfldolin ALTER COLUMN ttl_nodoidr TYPE integer;
ALTER TABLE ttfldolin ALTER COLUMN ttl_attrib TYPE integer;

-- 320 CLERMSTUC (load units from received documents, for 235 CLERMRICM): the virtual load unit
-- (tpallet) and its rows (mpallet) pointing to the document rows (testmag/movmag) they come from.
CREATE TABLE IF NOT EXISTS tpallet (codditt varchar(12));
ALTER TABLE tpallet ADD COLUMN IF NOT EXISTS tp_idpall varchar(50);
ALTER TABLE tpallet ADD COLUMN IF NOT EXISTS tp_tipo varchar(1);
ALTER TABLE tpallet ADD COLUMN IF NOT EXISTS tp_generico varchar(1);
ALTER TABLE tpallet ADD COLUMN IF NOT EXISTS tp_ricsped varchar(1);
ALTER TABLE tpallet ADD COLUMN IF NOT EXISTS tp_despall text;
ALTER TABLE tpallet ADD COLUMN IF NOT EXISTS tp_datins timestamp;
CREATE TABLE IF NOT EXISTS mpallet (codditt varchar(12));
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_idpall varchar(50);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_riga numeric(18,6);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_codart varchar(50);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_unmis varchar(3);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_quant numeric(18,6);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_colli numeric(18,6);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_fase integer;
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_lotto integer;
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_commeca integer;
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_conto numeric(18,6);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_datins timestamp;
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_mxtipork varchar(1);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_mxanno integer;
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_mxserie varchar(10);
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_mxnumdoc integer;
ALTER TABLE mpallet ADD COLUMN IF NOT EXISTS mp_mxriga integer;
ALTER TABLE testmag ADD COLUMN IF NOT EXISTS tm_vettor numeric(18,6);
